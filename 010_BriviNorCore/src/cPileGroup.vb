' Models a bridge pier foundation made of a rectangular cap on a rectangular grid of piles, with a
' zoned table of lateral soil moduli along the pile length. Construction and cloning fill the pile
' fields either from another pile group or from defaults that depend on the length unit. The soil
' table is rebuilt whenever the zone count or average modulus changes. One centered pile grid,
' shifted by the X0/Y0/Z0 insertion point, drives the 3D display mesh, the analysis frames for
' each pile segment with soil springs, the cap shell panels and the restraints at the pile tips.
' Serialization writes and reads the pile fields and each soil layer after the base data, under a
' version tag, and a nested tab class exposes the values to a property grid by forwarding each one
' to the parent.
Imports System.Collections.Generic
Imports System.Drawing.Design
Imports System.Windows.Forms
Imports System.ComponentModel
Imports ZENLELIX.MAPI
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil
Imports ZENLELIX.NAUtil.Gr3D
''' <summary>
''' The type converter points at the nested PropertyNameSorter, whose sort order is empty, and the
''' class ID attribute gives the type a fixed GUID.
''' </summary>
<TypeConverter(GetType(cPileGroup.PropertyNameSorter)), _
cClassIDAttribute("49bb60b4-5a25-49ae-bab3-e2e371e6d9f0")> _
Public Class cPileGroup
#Region "Creation and Initialization Code"
 Inherits cFoundation
    ''' <summary>
    ''' The default constructor runs full initialization through the Boolean overload.
    ''' </summary>
    Public Sub New()
        Me.New(True)
    End Sub
    ''' <summary>
    ''' The base is always constructed with False; initialization here happens only through
    ''' Initialize, and only when DoInitialize is True.
    ''' </summary>
    Public Sub New(ByVal DoInitialize As Boolean)
        MyBase.New(False)
        If DoInitialize = True Then
            Initialize()
        End If
    End Sub
    ''' <summary>
    ''' Copy constructor used by Clone. All copying goes through InitializeMeFrom, which falls back
    ''' to the defaults when value is Nothing.
    ''' </summary>
    Public Sub New(ByVal value As cPileGroup)
        MyBase.new(false)
        InitializeMeFrom(value)
    End Sub
    ''' <summary>
    ''' Builds a group from explicit dimensions and leaves the insertion point as initialization set
    ''' it. The fields are written after full initialization, so they replace the defaults.
    ''' </summary>
    Public Sub New(ByVal inName As String, _
                   ByVal inTotalLength As Double, _
                   ByVal inTotalWidth As Double, _
                   ByVal inTotalThickness As Double, _
                   ByVal inPileDia As Double, _
                   ByVal inPileLength As Double, _
                   ByVal inNPilesx As Integer, _
                   ByVal inNPilesY As Integer, _
                   ByVal inPileSpacingX As Double, _
                   ByVal inPileSpacingY As Double, _
                   ByVal inAverageKs As Double)
        Me.New(True)
        Name = inName
        m_LengthLx = inTotalLength
        m_Thickness = inTotalThickness
        m_LengthLy = inTotalWidth
        m_PileDia = inPileDia
        m_PileLength = inPileLength
        m_NPilesX = inNPilesx
        m_NPilesY = inNPilesY
        m_PileSpacingX = inPileSpacingX
        m_PileSpacingY = inPileSpacingY
        ' This must stay after m_PileLength is assigned, because the AverageKs setter rebuilds the
        ' soil table by dividing the new pile length by the current zone count. Example: a pile
        ' length of 30 with 5 zones gives five zones, each 6 thick, at the given modulus.
        AverageKs = inAverageKs
        ' The footing type is set again after Initialize, so an explicitly built group always ends
        ' up as a pile group.
        m_FootingType = ePierFoundationTypes.PileGroup
    End Sub
    ''' <summary>
    ''' Same as the overload above, plus the X0/Y0/Z0 insertion point that every generated mesh,
    ''' frame, area and restraint is shifted by.
    ''' </summary>
    Public Sub New(ByVal inName As String, _
                   ByVal inTotalLength As Double, _
                   ByVal inTotalWidth As Double, _
                   ByVal inTotalThickness As Double, _
                   ByVal inPileDia As Double, _
                   ByVal inPileLength As Double, _
                   ByVal inNPilesx As Integer, _
                   ByVal inNPilesY As Integer, _
                   ByVal inPileSpacingX As Double, _
                   ByVal inPileSpacingY As Double, _
                   ByVal inAverageKs As Double, _
                   ByVal inX0 As Double, _
                   ByVal inY0 As Double, _
                   ByVal inZ0 As Double)
        Me.New(True)
        Name = inName
        m_LengthLx = inTotalLength
        m_Thickness = inTotalThickness
        m_LengthLy = inTotalWidth
        m_PileDia = inPileDia
        m_PileLength = inPileLength
        m_NPilesX = inNPilesx
        m_NPilesY = inNPilesY
        m_PileSpacingX = inPileSpacingX
        m_PileSpacingY = inPileSpacingY
        AverageKs = inAverageKs
        m_X0 = inX0
        m_Y0 = inY0
        m_Z0 = inZ0
        m_FootingType = ePierFoundationTypes.PileGroup
    End Sub
    ''' <summary>
    ''' The base copies its own data first. The pile fields are copied only when inValue is a
    ''' cPileGroup; Nothing or any other model type gets the defaults instead. The shear factor has
    ''' no public property, so copying and the defaults are the only places this class assigns it.
    ''' </summary>
    Protected Overrides Sub InitializeMeFrom(ByVal inValue As ZENLELIX.ZenvoTia.cModelBase)
        MyBase.InitializeMeFrom(inValue)
        Dim DoDefaults As Boolean = True
        If Not inValue Is Nothing Then
            Dim TestVar As cPileGroup = TryCast(inValue, cPileGroup)
            If Not TestVar Is Nothing Then
                DoDefaults = False
                m_PileDia = TestVar.m_PileDia
                m_PileLength = TestVar.m_PileLength
                m_NPilesX = TestVar.m_NPilesX
                m_NPilesY = TestVar.m_NPilesY
                m_PileSpacingX = TestVar.m_PileSpacingX
                m_PileSpacingY = TestVar.m_PileSpacingY
                m_AverageKs = TestVar.m_AverageKs
                m_NKZones = TestVar.m_NKZones
                ' A Nothing table stays Nothing. Otherwise the copy takes the source table's Clone
                ' result instead of sharing the same reference.
                m_SoilData = If(TestVar.m_SoilData Is Nothing, Nothing, TestVar.m_SoilData.Clone)
                m_ShearFactor = TestVar.m_ShearFactor
            End If
        End If
        ' The defaults are a 4 by 4 grid, a modulus of 3000, five zones and a shear factor of 0.1.
        ' With the metric pile length of 40 scaled units, each zone is 8 scaled units thick.
        If DoDefaults Then
            m_FootingType = ePierFoundationTypes.PileGroup
            m_NPilesX = 4
            m_NPilesY = 4
            m_AverageKs = 3000
            m_NKZones = 5
            m_ShearFactor = 0.1
            ImageName = "Footing_Pile_Group"
            InitializeDefaultValues()
            ' The zone table is built from the count, modulus and shear factor assigned above and
            ' the pile length set by InitializeDefaultValues, so those must stay ahead of it.
            m_SoilData = New cSoilDataForK(m_NKZones, m_PileLength / m_NKZones, m_AverageKs, m_ShearFactor)
        End If
    End Sub
    ''' <summary>
    ''' Picks the default cap and pile dimensions by the database length unit and scales each by
    ''' xApp.GetLengthFactor. One set serves feet and inches, the other centimeters, meters and
    ''' millimeters. A unit outside both cases leaves these fields unchanged.
    ''' </summary>
    Private Sub InitializeDefaultValues()
        Dim LFactor As Double = xApp.GetLengthFactor
        Select Case ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit
            Case ZENLELIX.NAUtil.Common.eLengthUnitType.Feet, ZENLELIX.NAUtil.Common.eLengthUnitType.Inches
                m_LengthLx = 402 * LFactor
                m_LengthLy = 402 * LFactor
                m_Thickness = 60 * LFactor
                m_PileDia = 48 * LFactor
                m_PileLength = 1584 * LFactor
                m_PileSpacingX = 162 * LFactor
                m_PileSpacingY = 162 * LFactor
            Case ZENLELIX.NAUtil.Common.eLengthUnitType.CentiMeters, ZENLELIX.NAUtil.Common.eLengthUnitType.Meters, ZENLELIX.NAUtil.Common.eLengthUnitType.MilliMeters
                m_LengthLx = 10 * LFactor
                m_LengthLy = 10 * LFactor
                m_Thickness = 1.5 * LFactor
                m_PileDia = 1.2 * LFactor
                m_PileLength = 40 * LFactor
                m_PileSpacingX = 4 * LFactor
                m_PileSpacingY = 4 * LFactor
        End Select
    End Sub
    ''' <summary>
    ''' Returns a new instance built by the copy constructor, so the copy follows the rules in
    ''' InitializeMeFrom.
    ''' </summary>
    Public Overrides Function Clone() As ZENLELIX.ZenvoTia.cModelBase
        Return New cPileGroup(Me)
    End Function
#End Region 'Creation and Initialization Code
#Region "Properties"
    Private m_PileDia As Double
    ''' <summary>
    ''' The parent's pile properties are hidden from the grid. Users see and edit them through
    ''' cTabProperties, which SubPropertyObjects supplies.
    ''' </summary>
    <Browsable(False)> _
    Public Property PileDia() As Double
        Get
            Return m_PileDia
        End Get
        Set(ByVal value As Double)
            m_PileDia = value
        End Set
    End Property
    ''' <summary>
    ''' Setting the pile length does not rebuild the soil table; the existing layer thicknesses stay
    ''' until the zone count or modulus is set. GetFrameObjects passes the current length to
    ''' FixLayers before it walks the layers.
    ''' </summary>
    Private m_PileLength As Double
    <Browsable(False)> _
    Public Property PileLength() As Double
        Get
            Return m_PileLength
        End Get
        Set(ByVal value As Double)
            m_PileLength = value
        End Set
    End Property
    ''' <summary>
    ''' The geometry methods loop from 1 to each pile count, so a count of zero or less gives no
    ''' piles in that direction. A count of one places the single pile on the center line.
    ''' </summary>
    Private m_NPilesX As Integer
    <Browsable(False)> _
    Public Property NPilesX() As Integer
        Get
            Return m_NPilesX
        End Get
        Set(ByVal value As Integer)
            m_NPilesX = value
        End Set
    End Property
    Private m_NPilesY As Integer
    <Browsable(False)> _
    Public Property NPilesY() As Integer
        Get
            Return m_NPilesY
        End Get
        Set(ByVal value As Integer)
            m_NPilesY = value
        End Set
    End Property
    ''' <summary>
    ''' Center-to-center spacing. The grid spans (count - 1) times this value and is centered on the
    ''' cap in plan.
    ''' </summary>
    Private m_PileSpacingX As Double
    <Browsable(False)> _
    Public Property PileSpacingX() As Double
        Get
            Return m_PileSpacingX
        End Get
        Set(ByVal value As Double)
            m_PileSpacingX = value
        End Set
    End Property
    Private m_PileSpacingY As Double
    <Browsable(False)> _
    Public Property PileSpacingY() As Double
        Get
            Return m_PileSpacingY
        End Get
        Set(ByVal value As Double)
            m_PileSpacingY = value
        End Set
    End Property
    Private m_AverageKs As Double

    <Browsable(False)> _
    Public Property AverageKs() As Double
        Get
            Return m_AverageKs
        End Get
        Set(ByVal value As Double)
            m_AverageKs = value
            ' Setting the modulus replaces the whole soil table with uniform zones and discards
            ' any per-layer values edited earlier. The division is floating-point, so zero zones
            ' gives an infinite or NaN zone thickness instead of an exception.
            m_SoilData = New cSoilDataForK(m_NKZones, m_PileLength / m_NKZones, m_AverageKs, m_ShearFactor)
        End Set
    End Property
    Private m_NKZones As Integer
    <Browsable(False)> _
    Public Property NKZones() As Integer
        Get
            Return m_NKZones
        End Get
        Set(ByVal value As Integer)
            m_NKZones = value
            ' A new zone count rebuilds the table uniformly from the current pile length, average
            ' modulus and shear factor. Per-layer edits are lost, and a count of zero gives a
            ' non-finite zone thickness.
            m_SoilData = New cSoilDataForK(m_NKZones, m_PileLength / m_NKZones, m_AverageKs, m_ShearFactor)
        End Set
    End Property
    ''' <summary>
    ''' The zoned table of lateral moduli. The AverageKs and NKZones setters replace it rather than
    ''' edit it, and serialization and GetFrameObjects read it layer by layer. Assigning it directly
    ''' stores the given object as is.
    ''' </summary>
    Private m_SoilData As cSoilDataForK
    <Browsable(False)> _
    Public Property SoilData() As cSoilDataForK
        Get
            Return m_SoilData
        End Get
        Set(ByVal value As cSoilDataForK)
            m_SoilData = value
        End Set
    End Property
    ''' <summary>
    ''' Seeds every rebuilt soil table. This class never writes it to the stream, so a read builds
    ''' its table with whatever value the instance already holds.
    ''' </summary>
    Private m_ShearFactor As Double
#End Region ' Properties
#Region "Serialization"
    ''' <summary>
    ''' The highest stream version ReadSelf accepts, and the version WriteSelf always writes.
    ''' </summary>
    Private Const s_ClassVersion As Integer = 2
    ''' <summary>
    ''' Reading must mirror WriteSelf: start, version tag, base data, (from version 2) the pile
    ''' fields and soil layers, end.
    ''' </summary>
    Protected Overrides Sub ReadSelf(ByVal stream As IStreamRead)
        If stream Is Nothing Then
            Throw New cException(cException.eType.NullReference)
        End If
        With stream
            .ReadStart()
            Dim Version As Integer
            .Read("s_ClassVersion", Version)
            ' Versions of zero or below, and any version newer than s_ClassVersion, are rejected
            ' before the base data is read.
            If Version <= 0 Or Version > s_ClassVersion Then
                Throw New cException(cException.eType.VersionNotSupported)
            End If
            ' Version 1 holds only base data, so the pile fields and soil table keep their current
            ' values. Version 2 adds the fields below, read by the same keys and in the same order
            ' WriteSelf writes them.
            If Version <= 2 Then
                MyBase.ReadSelf(stream)
                If Version >= 2 Then
                    .Read("PileDia", m_PileDia) : .Read("PileLength", m_PileLength) : .Read("NPilesX", m_NPilesX) : .Read("NPilesY", m_NPilesY)
                    .Read("PileSpacingX", m_PileSpacingX) : .Read("PileSpacingY", m_PileSpacingY) : .Read("AverageKs", m_AverageKs) : .Read("NKZones", m_NKZones)
                    Dim nLayers As Integer
                    .Read("SoilLayers", nLayers)
                    ' The table is rebuilt with the stored layer count and uniform thickness, then
                    ' each layer's thickness, modulus and shear factor are overwritten from the
                    ' stream, so the stored values win. This relies on the new table holding
                    ' nLayers entries indexed from zero. A stored count of zero gives a non-finite
                    ' thickness and no layers are read.
                    m_SoilData = New cSoilDataForK(nLayers, m_PileLength / nLayers, m_AverageKs, m_ShearFactor)
                    .Read("UseAsDefult", m_SoilData.UseAsDefult)
                    For k As Integer = 0 To nLayers - 1
                        .Read("Thickness", m_SoilData.Layers(k).Thickness) : .Read("KVal", m_SoilData.Layers(k).KVal) : .Read("ShearFactor", m_SoilData.Layers(k).ShearFactor)
                    Next
                End If
            Else
                Throw New cException(cException.eType.VersionNotSupported)
            End If
            .ReadEnd()
        End With
    End Sub
    Protected Overrides Sub WriteSelf(ByVal stream As IStreamWrite)
        If stream Is Nothing Then
            Throw New cException(cException.eType.NullReference)
        End If
        ' The type name, the version tag, the base data and then the pile fields and soil layers
        ' go into the stream.
        stream.WriteStart(Me.GetType.ToString)
        stream.Write("s_ClassVersion", s_ClassVersion)
        With stream
            MyBase.WriteSelf(stream)
            .Write("PileDia", m_PileDia) : .Write("PileLength", m_PileLength) : .Write("NPilesX", m_NPilesX) : .Write("NPilesY", m_NPilesY)
            .Write("PileSpacingX", m_PileSpacingX) : .Write("PileSpacingY", m_PileSpacingY) : .Write("AverageKs", m_AverageKs) : .Write("NKZones", m_NKZones)
            ' m_SoilData must be set before writing. The layer count is written ahead of the
            ' layers so ReadSelf knows how many thickness, modulus and shear factor triples
            ' follow.
            .Write("SoilLayers", m_SoilData.Layers.Count) : .Write("UseAsDefult", m_SoilData.UseAsDefult)
            For k As Integer = 0 To m_SoilData.Layers.Count - 1
                .Write("Thickness", m_SoilData.Layers(k).Thickness) : .Write("KVal", m_SoilData.Layers(k).KVal) : .Write("ShearFactor", m_SoilData.Layers(k).ShearFactor)
            Next
            ' WriteEnd closes the block opened by WriteStart and pairs with ReadEnd on the read
            ' side.
            .WriteEnd()
        End With
    End Sub
#End Region 'Serialization
#Region "GRAPHICS - 3D"
    ''' <summary>
    ''' Builds the display mesh in local coordinates: the cap is centered on the origin in plan and
    ''' the pile grid hangs beneath it, then everything is shifted by the insertion point. The
    ''' ParentType set on the caller's mesh preferences stays on the display settings that were
    ''' passed in.
    ''' </summary>
    Public Overrides Function GetGeometicMesh(ByVal inDS As Gr3D.cDisplaySettings) As Gr3D.cGMEntities
        inDS.MeshPrefs.ParentType = "Pylon"
        Dim GMList As New cGMEntities
        Dim ZBase As Double = m_Thickness
        Dim PlateMesh As New ZENLELIX.NAUtil.Gr3D.sPlateRectangle(m_LengthLx, m_LengthLy, m_Thickness, _
                                                             New sPoint3D(0, 0, 0), _
                                                             New sPoint3D(0, 0, ZBase), _
                                                             -m_Thickness / 2.0#)
        Dim PlateGE As cGMEntities = PlateMesh.GetLocalMesh(inDS.MeshPrefs)

        ' The cap takes the footing color for this object and the piles take the pile color, so
        ' the two can be told apart in the view.
        PlateGE.AssignColor(xApp.DisplaySettings.GetColorForObjectTag(Me, BridgeObjectDisplayTags.Footing))
        PlateGE.Move(0, 0, -m_Thickness / 2.0#)
        GMList.Add(PlateGE)
        'Draw piles
        Dim TotX As Double = (m_NPilesX - 1) * m_PileSpacingX / 2.0#
        Dim TotY As Double = (m_NPilesY - 1) * m_PileSpacingY / 2.0#
        For ix = 1 To m_NPilesX
            Dim xPile As Double = (ix - 1) * m_PileSpacingX
            For iy As Integer = 1 To m_NPilesY
                Dim yPile As Double = (iy - 1) * m_PileSpacingY
                ' Each pile is a cylinder with a radius of half the diameter, running from 0 up to
                ' the pile length in its own coordinates.
                Dim Pile As New sCylinder(m_PileDia / 2, _
                                          New sPoint3D(0, 0, 0), _
                                          New sPoint3D(0, 0, m_PileLength))
                Dim PileGE As cGMEntities = Pile.GetGlobalMesh(inDS.MeshPrefs, 0, 0)
                ' Dropping the pile by the pile length plus the cap thickness puts its top at
                ' -m_Thickness and its tip at -(m_PileLength + m_Thickness), below the cap.
                PileGE.Move(xPile - TotX, yPile - TotY, -(m_PileLength + Me.m_Thickness))
                PileGE.AssignColor(xApp.DisplaySettings.GetColorForObjectTag(Me, BridgeObjectDisplayTags.Piles))
                GMList.Add(PileGE)
            Next
        Next
        ' Moving the whole list applies the insertion point once, to the cap and to every pile.
        GMList.Move(m_X0, m_Y0, m_Z0)
        Return GMList
    End Function
    ''' <summary>
    ''' Produces the analysis frames. Each pile is split into one segment per soil layer, each
    ''' carrying a spring from that layer's modulus, and two short pile-cap frames then cross at the
    ''' center. Unlike the display mesh, the pile segments here start at z = 0, the insertion
    ''' elevation, and not below the cap thickness.
    ''' </summary>
    Public Overrides Function GetFrameObjects(ByVal inOpts As sSAPMeshOptions, ByVal inMod As cSapModel) As cSAPFrames
        Dim FrList As New cSAPFrames
        ' The layer table is given the current pile length before its thicknesses are walked
        ' below.
        SoilData.FixLayers(m_PileLength)
        Dim TotX As Double = (m_NPilesX - 1) * m_PileSpacingX / 2.0#
        Dim TotY As Double = (m_NPilesY - 1) * m_PileSpacingY / 2.0#
        ' PileNum counts segments across the whole group, so every frame name is distinct. With 16
        ' piles of 5 segments each, the names run from -Pile1 to -Pile80.
        Dim PileNum As Integer = 0
        For ix = 1 To m_NPilesX
            Dim xPile As Double = (ix - 1) * m_PileSpacingX
            For iy As Integer = 1 To m_NPilesY
                Dim yPile As Double = (iy - 1) * m_PileSpacingY
                Dim z1 As Double = 0
                Dim z2 As Double = 0
                ' Layers stack downward from z = 0, and each segment is clamped at the pile tip.
                ' Example: length 40 with layers 10, 10, 10, 15, 5 gives segments 0 to -10, -10 to
                ' -20, -20 to -30 and -30 to -40, and the last layer collapses to -40 to -40. If
                ' the layers add up to less than the pile length, the last segment ends at their
                ' total depth.
                If (Not SoilData.Layers Is Nothing) AndAlso (SoilData.Layers.Count > 0) Then
                    For ZoneIndex As Integer = 0 To SoilData.Layers.Count - 1
                        z2 = z1 - m_SoilData.Layers(ZoneIndex).Thickness
                        If z2 < -m_PileLength Then z2 = -m_PileLength
                        ' A zero-length segment produces no frame and does not advance PileNum.
                        ' This covers layers past the tip and layers of zero thickness.
                        If Math.Abs(z1 - z2) > 0 Then
                            PileNum += 1
                            Dim Pile As New cSAPFrame
                            With Pile
                                .Name = Me.Name & "-Pile" & PileNum
                                .Pt1 = New cSapPoint(0, 0, z1)
                                .Pt2 = New cSapPoint(0, 0, z2)
                                .StartXs = New cFrameSection(Me.Name & "-Piles", eStandardMatUsage.Piles, m_PileDia, m_PileDia)
                                .EndXs = .StartXs
                                .FrameProp = inMod.GetFrameProperty(eStandardMatUsage.Piles, .StartXs, .EndXs)
                                ' The spring stiffness is the layer modulus times the pile
                                ' diameter, so a modulus of 3000 and a diameter of 1.2 give 3600.
                                .KSpring = (m_SoilData.Layers(ZoneIndex).KVal * m_PileDia)
                                .AddGroup(StageGroup.Name)
                            End With
                            ' The plan offset is applied before the insertion point, placing the
                            ' segment at the same grid position that the display mesh and
                            ' GetRestraints use.
                            Pile.Move(xPile - TotX, yPile - TotY, 0)
                            Pile.Move(m_X0, m_Y0, m_Z0)
                            FrList.Add(Pile)
                        End If
                        ' The next layer starts where this one ended, even when this segment was
                        ' skipped.
                        z1 = z2
                    Next
                Else
                    ' Without layers, each pile becomes one frame from 0 to the tip with no
                    ' spring. A pile length of zero gives no frame.
                    z2 = -m_PileLength
                    If Math.Abs(z1 - z2) > 0 Then
                        PileNum += 1
                        Dim Pile As New cSAPFrame
                        With Pile
                            .Name = Me.Name & "-Pile" & PileNum
                            .Pt1 = New cSapPoint(0, 0, z1)
                            .Pt2 = New cSapPoint(0, 0, z2)
                            .StartXs = New cFrameSection(Me.Name & "-Piles", eStandardMatUsage.Piles, m_PileDia, m_PileDia)
                            .EndXs = .StartXs
                            .FrameProp = inMod.GetFrameProperty(eStandardMatUsage.Piles, .StartXs, .EndXs)
                            .KSpring = 0
                            .AddGroup(StageGroup.Name)
                        End With
                        Pile.Move(xPile - TotX, yPile - TotY, 0)
                        Pile.Move(m_X0, m_Y0, m_Z0)
                        FrList.Add(Pile)
                    End If
                End If
            Next
        Next
        ' Two short cap frames at elevation 0 cross at the center. Each extends one sixth of the
        ' grid's half-extent to either side: for TotY = 6, the Y frame runs from -1 to 1. The Y
        ' frame uses half the cap thickness for its section and the X frame uses the full
        ' thickness. With a single row in one direction, that half-extent is zero and the frame
        ' has zero length.
        Dim NumberDivisions As Integer = 6
        TotX = (m_NPilesX - 1) * m_PileSpacingX / 2.0#
        TotY = (m_NPilesY - 1) * m_PileSpacingY / 2.0#
        Dim elevation As Double = 0
        Dim DummyFrame As cSAPFrame = New cSAPFrame
        With DummyFrame
            ' The dummy names follow the last segment number, giving -Dummy80 and -Dummy81 after
            ' 80 segments. Their different prefix keeps them apart from the pile frame names.
            .Name = Me.Name & "-Dummy" & PileNum
            .Pt1 = New cSAPPoint(0, -TotY / NumberDivisions, elevation)
            .Pt2 = New cSAPPoint(0, TotY / NumberDivisions, elevation)
            .StartXs = New cFrameSection(Me.Name & "-Dummy", eStandardMatUsage.PileCap, m_Thickness / 2, m_Thickness / 2)
            .EndXs = .StartXs
            .FrameProp = inMod.GetFrameProperty(eStandardMatUsage.PileCap, .StartXs, .EndXs)
            .AddGroup(StageGroup.Name)
        End With
        DummyFrame.Move(m_X0, m_Y0, m_Z0)
        FrList.Add(DummyFrame)

        DummyFrame = New cSAPFrame
        With DummyFrame
            .Name = Me.Name & "-Dummy" & (PileNum + 1)
            .Pt1 = New cSAPPoint(-TotX / NumberDivisions, 0, elevation)
            .Pt2 = New cSAPPoint(TotX / NumberDivisions, 0, elevation)
            .StartXs = New cFrameSection(Me.Name & "-Dummy", eStandardMatUsage.PileCap, m_Thickness, m_Thickness)
            .EndXs = .StartXs
            .FrameProp = inMod.GetFrameProperty(eStandardMatUsage.PileCap, .StartXs, .EndXs)
            .AddGroup(StageGroup.Name)
        End With
        DummyFrame.Move(m_X0, m_Y0, m_Z0)
        FrList.Add(DummyFrame)
        Return FrList
    End Function
    ''' <summary>
    ''' Meshes the cap as rectangular shell panels between grid lines that pass through the pile
    ''' centers and the center line. Each panel has the full cap thickness at all four corners. The
    ''' lines are found separately in X and Y, and each adjacent pair in both directions forms one
    ''' panel, giving (XLocs.Count - 1) * (YLocs.Count - 1) panels.
    ''' </summary>
    Public Overrides Function GetShellObjects(ByVal inOpts As sSAPMeshOptions, ByVal inMod As cSapModel) As cSapAreas
        Dim AreaList As New cSapAreas
        Dim TotX As Double = (m_NPilesX - 1) * m_PileSpacingX / 2.0#
        Dim TotY As Double = (m_NPilesY - 1) * m_PileSpacingY / 2.0#
        Dim XLocs As List(Of Double) = New List(Of Double)
        Dim YLocs As List(Of Double) = New List(Of Double)
        ' An even count has no pile on the center line, so lines go at the pile positions, built
        ' from the middle outward in ascending order, plus an extra line at 0. Example: 4 piles at
        ' spacing 4 give -6, -2, 0, 2, 6, which is four strips.
        If m_NPilesX / 2.0# = m_NPilesX \ 2 Then
            For ix As Integer = m_NPilesX \ 2 To 1 Step -1
                Dim xLoc As Double = -((ix - 1) * m_PileSpacingX + m_PileSpacingX / 2)
                XLocs.Add(xLoc)
            Next
            XLocs.Add(0.0#)
            For ix As Integer = 1 To m_NPilesX \ 2
                Dim xLoc As Double = (ix - 1) * m_PileSpacingX + m_PileSpacingX / 2
                XLocs.Add(xLoc)
            Next
        Else
            ' An odd count has a pile on the center line, so the lines fall exactly on the pile
            ' positions: 3 piles at spacing 4 give -4, 0, 4. One pile gives a single line and so
            ' no panels in that direction. A count of zero takes the even branch and likewise
            ' gives only the line at 0.
            For ix As Integer = -(m_NPilesX - 1) \ 2 To (m_NPilesX - 1) \ 2
                Dim xLoc As Double = ix * m_PileSpacingX
                XLocs.Add(xLoc)
            Next
        End If
        If m_NPilesY / 2.0# = m_NPilesY \ 2 Then
            For iy As Integer = m_NPilesY \ 2 To 1 Step -1
                Dim yLoc As Double = -((iy - 1) * m_PileSpacingY + m_PileSpacingY / 2)
                YLocs.Add(yLoc)
            Next
            YLocs.Add(0.0#)
            For iy As Integer = 1 To m_NPilesY \ 2
                Dim yLoc As Double = (iy - 1) * m_PileSpacingY + m_PileSpacingY / 2
                YLocs.Add(yLoc)
            Next
        Else
            For iy As Integer = -(m_NPilesY - 1) \ 2 To (m_NPilesY - 1) \ 2
                Dim yLoc As Double = iy * m_PileSpacingY
                YLocs.Add(yLoc)
            Next
        End If
        ' Both location lists are ascending, so the vertices run counterclockwise in plan starting
        ' from (x1, y1). Each panel is built at z = 0 and then moved by the insertion point.
        For ix As Integer = 1 To XLocs.Count - 1
            Dim x1 As Double = XLocs(ix - 1)
            Dim x2 As Double = XLocs(ix)
            For iy As Integer = 1 To YLocs.Count - 1
                Dim y1 As Double = YLocs(iy - 1)
                Dim y2 As Double = YLocs(iy)
                Dim VL As New List(Of sPoint3D)
                Dim Th(3) As Double
                VL.Add(New sPoint3D(x1, y1, 0))
                VL.Add(New sPoint3D(x2, y1, 0))
                VL.Add(New sPoint3D(x2, y2, 0))
                VL.Add(New sPoint3D(x1, y2, 0))
                Th(0) = m_Thickness
                Th(1) = m_Thickness
                Th(2) = m_Thickness
                Th(3) = m_Thickness
                Dim NewArea As New cSapArea(VL, Th, String.Empty, eStandardMatUsage.PileCap, "Pilecap")
                NewArea.Move(m_X0, m_Y0, m_Z0)
                AreaList.Add(NewArea)
            Next
        Next
        Return AreaList
    End Function
    ''' <summary>
    ''' Places one restraint at each pile tip: at depth -m_PileLength below the insertion point and
    ''' at the same centered plan position GetFrameObjects uses. It therefore coincides with the
    ''' lower end of a pile whose segments reach the tip.
    ''' </summary>
    Public Overrides Function GetRestraints(ByVal inOpts As sSAPMeshOptions, ByVal inMod As cSapModel) As cSAPRestraints
        Dim ResList As New cSAPRestraints
        Dim TotX As Double = (m_NPilesX - 1) * m_PileSpacingX / 2.0#
        Dim TotY As Double = (m_NPilesY - 1) * m_PileSpacingY / 2.0#
        For ix = 1 To m_NPilesX
            Dim xPile As Double = (ix - 1) * m_PileSpacingX
            For iy As Integer = 1 To m_NPilesY
                Dim yPile As Double = (iy - 1) * m_PileSpacingY
                Dim Res As New cSAPRestraint(xPile - TotX, _
                                             yPile - TotY, _
                                             -m_PileLength)
                Res.Point.Move(m_X0, m_Y0, m_Z0)
                ResList.Add(Res)
            Next
        Next
        Return ResList
    End Function
#End Region 'GRAPHICS
#Region "Sub Props"
    <Browsable(False)> _
    Public Overrides Property SubPropertyObjects() As List(Of cSubProperyObject)
        Get
            ' Each read builds a new list holding a single tab that edits this object, and
            ' assignments are ignored.
            Dim SubProps As New List(Of cSubProperyObject)
            SubProps.Add(New cTabProperties(Me, "Properties"))
            Return SubProps
        End Get
        Set(ByVal value As List(Of cSubProperyObject))
            'default is nothing, do nothing here.
        End Set
    End Property
#End Region ' Sub Props
#Region "CATEGORY and PROPERTY Attributes"
    ''' <summary>
    ''' Sort order for the outer type is empty; the properties this class declares on itself are all
    ''' hidden from the grid.
    ''' </summary>
    Public Class PropertyNameSorter
        Inherits cPropertyNameSorterBase
        Public Sub New()
            SortOrder = New String() {}
        End Sub
    End Class 'PropertyNameSorter
    ''' <summary>
    ''' This attribute class, and those after it, report GetType(cPileGroup) through MyType to their
    ''' shared base classes.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase
        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub
        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cPileGroup)
            End Get
        End Property
    End Class 'cDescriptionAttribute
    Public Class cCategoryAttribute
        Inherits cCategoryAttributeBase
        Public Sub New(ByVal CategoryData As String)
            MyBase.New(CategoryData)
        End Sub
        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cPileGroup)
            End Get
        End Property
        Public ReadOnly Property Description() As String
            Get
                ' Passes the category text together with this type's full name to cI18N.GT.
                Return cI18N.GT(MyBase.Category, MyType.FullName)
            End Get
        End Property
    End Class 'cCategoryAttribute
    Public Class cDisplayNameAttribute
        Inherits cDisplayNameAttributeBase
        Public Sub New(ByVal DisplayText As String)
            MyBase.New(DisplayText)
        End Sub
        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cPileGroup)
            End Get
        End Property
    End Class 'cDisplayNameAttribute
    Public Class cUserTableAttribute
        Inherits cUserTableAttributeBase
        Public Sub New(ByVal DefaultUserFieldName As String, ByVal ShowField As Boolean, Optional ByVal RepeatFieldAtTableBreaks As Boolean = False)
            MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
        End Sub
        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cPileGroup)
            End Get
        End Property
    End Class 'cUserTableAttribute
#End Region 'CATEGORY and PROPERTY ATTRIBUTES
    ''' <summary>
    ''' Property-grid tab that holds a reference to a pile group and forwards every get and set to
    ''' it. Edits land directly on the parent and run its setters, including the soil table
    ''' rebuilds.
    ''' </summary>
    <TypeConverter(GetType(cTabProperties.PropertyNameSorter))> _
    Private Class cTabProperties
  Inherits cSubProperyObject
#Region "CATEGORIES"
        Protected Const CategoryGeneral As String = "General\10"
        Protected Const CategoryPileCap As String = "Pile Cap\9"
        Protected Const CategoryPileGroup As String = "Pile Group\8"
        Protected Const CategorySoilProperties As String = "Soil Properties\7"
        Protected Const CategoryDOF1 As String = "DOF 1\6"
        Protected Const CategoryDOF2 As String = "DOF 2\5"
        Protected Const CategoryDOF3 As String = "DOF 3\4"

        Protected Const CategoryDOF4 As String = "DOF 4\3"
        Protected Const CategoryDOF5 As String = "DOF 5\2"
        Protected Const CategoryDOF6 As String = "DOF 6\1"
#End Region 'CATEGORIES
#Region "Construcors"
        Private _Parent As cPileGroup
        <Browsable(False)> Public Property Parent() As cPileGroup
            Get
                Return _Parent
            End Get
            Set(ByVal value As cPileGroup)
                _Parent = value
            End Set
        End Property
        ''' <summary>
        ''' inObj must not be Nothing, because every property getter below dereferences Parent.
        ''' </summary>
        Public Sub New(ByVal inObj As cPileGroup, ByVal inCap As String)
            Parent = inObj
            Caption = inCap
            UpdateBrowsableProperties()
        End Sub
#End Region '"Constructors"
        ''' <summary>
        ''' The color is kept out of the grid. Inside this class, cDisplayName resolves to the
        ''' nested cTabProperties attribute, while cCategoryAttribute and cDescription resolve to
        ''' the outer cPileGroup ones.
        ''' </summary>
        <Browsable(False), [ReadOnly](False)> _
        <cCategoryAttribute(CategoryGeneral), cDisplayName("Color"), _
         cDescription("Display Color.")> _
        Public Property DisplayColor() As System.Drawing.Color
            Get
                Return Parent.DisplayColor
            End Get
            Set(ByVal Value As System.Drawing.Color)
                Parent.DisplayColor = Value
            End Set
        End Property
        ''' <summary>
        ''' By the .NET ShouldSerialize naming convention, returning False means the value is never
        ''' treated as one to persist or show as changed. Each property in this tab pairs with one
        ''' such method.
        ''' </summary>
        Private Function ShouldSerializeDisplayColor() As Boolean
            Return False
        End Function
        <Browsable(True), [ReadOnly](False)> _
        <cCategoryAttribute(CategoryPileCap), cDisplayName("Total Length, Lx"), _
        cDescription("Total length of footing along the bridge bent cap beam."), _
        Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)), _
        TypeConverter(GetType(cGlobalConverter))> _
        Public Property LengthLx() As Double
            Get
                Return (Parent.LengthLx)
            End Get
            Set(ByVal Value As Double)
                Parent.LengthLx = Value
            End Set
        End Property
        Private Function ShouldSerializeLengthLx() As Boolean
            Return False
        End Function
        <Browsable(True), [ReadOnly](False)> _
        <cCategoryAttribute(CategoryPileCap), cDisplayName("Total Width, Ly"), _
        cDescription("Total length of footing transverse to the bridge bent cap beam."), _
        Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)), _
        TypeConverter(GetType(cGlobalConverter))> _
        Public Property LengthLy() As Double
            Get
                Return (Parent.LengthLy)
            End Get
            Set(ByVal Value As Double)
                Parent.LengthLy = Value
            End Set
        End Property
        Private Function ShouldSerializeLengthLy() As Boolean
            Return False
        End Function
        <Browsable(True), [ReadOnly](False)> _
        <cCategoryAttribute(CategoryPileCap), cDisplayName("Thickness, T"), _
        cDescription("Total thickness of footing."), _
        Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)), _
        TypeConverter(GetType(cGlobalConverter))> _
        Public Property TotalThickness() As Double
            Get
                Return (Parent.TotalThickness)
            End Get
            Set(ByVal Value As Double)
                Parent.TotalThickness = Value
            End Set
        End Property
        Private Function ShouldSerializeTotalThickness() As Boolean
            Return False
        End Function
        <Browsable(True), [ReadOnly](False)> _
        <cCategoryAttribute(CategoryPileGroup), cDisplayName("Pile Diameter, D"), _
        cDescription("Diameter of each Pile."), _
        Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)), _
        TypeConverter(GetType(cGlobalConverter))> _
        Public Property PileDia() As Double
            Get
                Return (Parent.PileDia)
            End Get
            Set(ByVal Value As Double)
                Parent.PileDia = Value
            End Set
        End Property
        Private Function ShouldSerializePileDia() As Boolean
            Return False
        End Function
        <Browsable(True), [ReadOnly](False)> _
        <cCategoryAttribute(CategoryPileGroup), cDisplayName("Pile Length, H"), _
        cDescription("Total Pile Length, from insertion point to tip of pile."), _
        Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)), _
        TypeConverter(GetType(cGlobalConverter))> _
        Public Property PileLength() As Double
            Get
                Return (Parent.PileLength)
            End Get
            Set(ByVal Value As Double)
                ' Editing the pile length here does not resize the soil zones; they are rebuilt
                ' only when the modulus or the zone count is edited.
                Parent.PileLength = Value
            End Set
        End Property
        Private Function ShouldSerializePileLength() As Boolean
            Return False
        End Function
        <Browsable(True), [ReadOnly](False)> _
        <cCategoryAttribute(CategoryPileGroup), cDisplayName("Number of Piles - Nx"), _
        cDescription("Number of Piles along the bridge bent cap beam."), _
        Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)), _
        TypeConverter(GetType(cGlobalConverter))> _
        Public Property NPilesX() As Integer
            Get
                Return (Parent.NPilesX)
            End Get
            Set(ByVal Value As Integer)
                ' The counts are not checked here; a value of zero or less simply produces no
                ' piles in that direction in the generated geometry.
                Parent.NPilesX = Value
            End Set
        End Property
        Private Function ShouldSerializeNPilesX() As Boolean
            Return False
        End Function
        <Browsable(True), [ReadOnly](False)> _
        <cCategoryAttribute(CategoryPileGroup), cDisplayName("Number of Piles - Ny"), _
        cDescription("Number of Piles transverse to the bridge bent cap beam."), _
        Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)), _
        TypeConverter(GetType(cGlobalConverter))> _
        Public Property NPilesY() As Integer
            Get
                Return (Parent.NPilesY)
            End Get
            Set(ByVal Value As Integer)
                Parent.NPilesY = Value
            End Set
        End Property
        Private Function ShouldSerializeNPilesY() As Boolean
            Return False
        End Function
        <Browsable(True), [ReadOnly](False)> _
        <cCategoryAttribute(CategoryPileGroup), cDisplayName("Pile Spacing - Sx"), _
        cDescription("Pile spacing along the bridge bent cap beam."), _
        Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)), _
        TypeConverter(GetType(cGlobalConverter))> _
        Public Property PileSpacingX() As Double
            Get
                Return (Parent.PileSpacingX)
            End Get
            Set(ByVal Value As Double)
                Parent.PileSpacingX = Value
            End Set
        End Property
        Private Function ShouldSerializePileSpacingX() As Boolean
            Return False
        End Function
        <Browsable(True), [ReadOnly](False)> _
        <cCategoryAttribute(CategoryPileGroup), cDisplayName("Pile Spacing - Sy"), _
        cDescription("Pile spacing transverse to the bridge bent cap beam."), _
        Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)), _
        TypeConverter(GetType(cGlobalConverter))> _
        Public Property PileSpacingY() As Double
            Get
                Return (Parent.PileSpacingY)
            End Get
            Set(ByVal Value As Double)
                Parent.PileSpacingY = Value
            End Set
        End Property
        Private Function ShouldSerializePileSpacingY() As Boolean
            Return False
        End Function
        <Browsable(True), [ReadOnly](False)> _
        <cCategoryAttribute(CategorySoilProperties), cDisplayName("Average Ks"), _
        cDescription("Average lateral modulus of subgrade reaction."), _
        Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)), _
        TypeConverter(GetType(cGlobalConverter)), _
        cUnit(cDisplayUnit.eType.Ks)> _
        Public Property AverageKs() As Double
            Get
                Return (Parent.AverageKs)
            End Get
            Set(ByVal Value As Double)
                ' Editing the average replaces every zone with a uniform table, losing any
                ' per-zone values.
                Parent.AverageKs = Value
            End Set
        End Property
        Private Function ShouldSerializeAverageKs() As Boolean
            Return False
        End Function
        <Browsable(True), [ReadOnly](False)> _
        <cCategoryAttribute(CategorySoilProperties), cDisplayName("Total Number of Ks Zones, N"), _
        cDescription("Number zones of different values lateral modulus of subgrade reaction."), _
        Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)), _
        TypeConverter(GetType(cGlobalConverter))> _
        Public Property NKZones() As Integer
            Get
                Return (Parent.NKZones)
            End Get
            Set(ByVal Value As Integer)
                ' A new zone count rebuilds the table uniformly at the current average modulus,
                ' and zero zones gives a non-finite zone thickness.
                Parent.NKZones = Value
            End Set
        End Property
        Private Function ShouldSerializeNKZones() As Boolean
            Return False
        End Function
        ''' <summary>
        ''' The soil table is edited through cSoilDataForKEditor. The plain TypeConverter shows it
        ''' as a single value without expandable sub-properties.
        ''' </summary>
        <Browsable(True), [ReadOnly](False)> _
        <cCategoryAttribute(CategorySoilProperties), cDisplayName("Ks Values in Zones"), _
        cDescription("Values of values lateral modulus of subgrade reaction in zones."), _
        Editor(GetType(cSoilDataForKEditor), GetType(UITypeEditor)), _
        TypeConverter(GetType(TypeConverter))> _
        Public Property SoilData() As cSoilDataForK
            Get
                Return (Parent.SoilData)
            End Get
            Set(ByVal Value As cSoilDataForK)
                Parent.SoilData = Value
            End Set
        End Property
        Private Function ShouldSerializeSoilData() As Boolean
            Return False
        End Function
        Friend Overrides Sub UpdateBrowsableProperties()
            MyBase.UpdateBrowsableProperties()
        End Sub
#Region "CATEGORY and PROPERTY Attributes"
        Public Class cDisplayNameAttribute
            Inherits cDisplayNameAttributeBase
            Public Sub New(ByVal DisplayText As String)
                MyBase.New(DisplayText)
            End Sub
            Protected Overrides ReadOnly Property MyType() As System.Type
                Get
                    Return GetType(cTabProperties)
                End Get
            End Property
        End Class 'cDisplayNameAttribute

        Public Class PropertyNameSorter
            Inherits cPropertyNameSorterBase
            Public Sub New()
                ' Builds the grid order from property lambdas instead of literal strings: color,
                ' the cap dimensions, the pile dimensions, the counts and spacings, then the soil
                ' values.
                SortOrder = New String() {GetPropertyName(Of cTabProperties, System.Drawing.Color)(Function(obj) obj.DisplayColor), _
                                          GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.LengthLx), _
                                          GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.LengthLy), _
                                          GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.TotalThickness), _
                                          GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.PileDia), _
                                          GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.PileLength), _
                                          GetPropertyName(Of cTabProperties, Integer)(Function(obj) obj.NPilesX), _
                                          GetPropertyName(Of cTabProperties, Integer)(Function(obj) obj.NPilesY), _
                                          GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.PileSpacingX), _
                                          GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.PileSpacingY), _
                                          GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.AverageKs), _
                                          GetPropertyName(Of cTabProperties, Integer)(Function(obj) obj.NKZones), _
                                          GetPropertyName(Of cTabProperties, cSoilDataForK)(Function(obj) obj.SoilData)}
            End Sub
        End Class 'PropertyNameSorter
#End Region 'CATEGORY and PROPERTY ATTRIBUTES
    End Class
End Class
