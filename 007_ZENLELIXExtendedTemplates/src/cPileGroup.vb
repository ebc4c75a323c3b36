' Models a pier foundation made of a rectangular pile cap over a centred grid of equal piles, in
' model geometry coordinates, and turns it into display and analysis objects. Defaults, copying
' and the rebuild of the soil layers are handled by InitializeMeFrom and the AverageKs and NKZones
' setters, and ReadSelf and WriteSelf store a versioned, order-dependent record. Four generators
' rebuild their output from the current fields on each call: GetGeometicMesh, GetFrameObjects,
' GetShellObjects and GetRestraints. They share one centring rule, so pile positions in the mesh,
' frames and restraints line up. A private tab object forwards property-grid edits to the owning
' instance.
Option Strict Off
Imports System.ComponentModel

Imports ZENLELIX.NAUtil.Gr3D
Imports ZENLELIX.ZenvoTia

''' <summary>
''' cPileGroup: Datastructure to define dimensions of pile group for a Pier - Everything is in Model Geometry Coord System
''' </summary>
''' <remarks></remarks>
<cClassID("49bb60b4-5a25-49ae-bab3-e2e371e6d9f0"), TypeConverter(GetType(cPileGroup.PropertyNameSorter))> _
                            Public Class cPileGroup
    Inherits cFoundation
    ''' <summary>
    ''' WriteSelf writes this and ReadSelf checks it, accepting 1 and 2. Raising it needs a
    ''' matching read branch.
    ''' </summary>
    Const s_ClassVersion As Integer = 2
    ' variables for pier, similar to bridge
    Private m_PileDia As Double
    ''' <summary>
    ''' Pile length runs from the pile top down to the tip. Every generator measures its depths from
    ''' this value, and the default soil zones split it evenly.
    ''' </summary>
    Private m_PileLength As Double
    Private m_NPilesX As Integer
    Private m_NPilesY As Integer
    Private m_PileSpacingX As Double
    Private m_PileSpacingY As Double
    ''' <summary>
    ''' Average Ks is the value given to every zone whenever the AverageKs or NKZones setter
    ''' rebuilds the soil layers.
    ''' </summary>
    Private m_AverageKs As Double
    ''' <summary>
    ''' Zone count used only when the soil layers are rebuilt from scratch. After ReadSelf it can
    ''' differ from the number of stored layers, because the two are saved separately.
    ''' </summary>
    Private m_NKZones As Integer
    ''' <summary>
    ''' Soil layers give each frame segment in GetFrameObjects its length and spring value.
    ''' WriteSelf and GetFrameObjects read this object without checking it for Nothing, so it must
    ''' always be set.
    ''' </summary>
    Private m_SoilData As cSoilDataForK

    ''' <summary>
    ''' Builds a fully defaulted pile group.
    ''' </summary>
    Public Sub New()
        Me.New(True)
    End Sub
    ''' <summary>
    ''' Passes False to the base so the base does no initialising of its own; this class runs
    ''' Initialize only when asked.
    ''' </summary>
    Public Sub New(ByVal DoInitialize As Boolean)
        MyBase.New(False)
        If DoInitialize Then
            Initialize()
        End If
    End Sub
    ''' <summary>
    ''' Copy constructor used by Clone. The base is again built without initialising, and every
    ''' field is then taken from the source.
    ''' </summary>
    Public Sub New(ByVal value As cPileGroup)
        MyBase.New(False)
        InitializeMeFrom(value)
    End Sub

    ''' <summary>
    ''' Builds a pile group at the default origin. Defaults are applied first through New(True), and
    ''' the given values then overwrite them, so the zone count and footing type stay at their
    ''' defaults.
    ''' </summary>
    Public Sub New(ByVal inName As String, _
                   ByVal inMaterial As String, _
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
        ' Running the defaults first makes sure m_NKZones and m_SoilData exist before AverageKs
        ' rebuilds the layers below.
        Me.New(True)
        Me.Name = inName
        Me.m_Material = inMaterial
        Me.m_TotalLength = inTotalLength
        Me.m_TotalThickness = inTotalThickness
        Me.m_TotalWidth = inTotalWidth
        Me.m_PileDia = inPileDia
        Me.m_PileLength = inPileLength
        Me.m_NPilesX = inNPilesx
        Me.m_NPilesY = inNPilesY
        Me.m_PileSpacingX = inPileSpacingX
        Me.m_PileSpacingY = inPileSpacingY
        ' Goes through the property, not the field, so the soil layers are rebuilt from the pile
        ' length assigned just above. With length 30 and the default 5 zones, each zone is 30 / 5
        ' = 6.0 long.
        Me.AverageKs = inAverageKs
    End Sub
    ''' <summary>
    ''' Same as the constructor above, plus the origin. Every generator shifts its output to this
    ''' origin last.
    ''' </summary>
    Public Sub New(ByVal inName As String, _
                   ByVal inMaterial As String, _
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
        Me.Name = inName
        Me.m_Material = inMaterial
        Me.m_TotalLength = inTotalLength
        Me.m_TotalThickness = inTotalThickness
        Me.m_TotalWidth = inTotalWidth
        Me.m_PileDia = inPileDia
        Me.m_PileLength = inPileLength
        Me.m_NPilesX = inNPilesx
        Me.m_NPilesY = inNPilesY
        Me.m_PileSpacingX = inPileSpacingX
        Me.m_PileSpacingY = inPileSpacingY
        Me.AverageKs = inAverageKs

        ' The origin fields are assigned directly, so nothing else is recomputed.
        Me.m_X0 = inX0
        Me.m_Y0 = inY0
        Me.m_Z0 = inZ0
    End Sub
    ''' <summary>
    ''' Copies the pile fields when inValue is a cPileGroup. For any other input, including Nothing,
    ''' it applies defaults over whatever the base call copied, so base values such as material and
    ''' totals are replaced too.
    ''' </summary>
    Protected Overrides Sub InitializeMeFrom(ByVal inValue As cModelBase)
        MyBase.InitializeMeFrom(inValue)
        ' Stays True unless the source turns out to be a pile group.
        Dim bSetDefaults As Boolean = True
        If inValue IsNot Nothing Then
            Dim v As cPileGroup = TryCast(inValue, cPileGroup)
            If v IsNot Nothing Then
                bSetDefaults = False
                m_PileDia = v.m_PileDia
                m_PileLength = v.m_PileLength
                m_NPilesX = v.m_NPilesX
                m_NPilesY = v.m_NPilesY
                m_PileSpacingX = v.m_PileSpacingX
                m_PileSpacingY = v.m_PileSpacingY
                m_AverageKs = v.m_AverageKs
                m_NKZones = v.m_NKZones
                ' Goes through the source's Clone, so the two instances do not share the same
                ' soil-data reference.
                m_SoilData = v.m_SoilData.Clone
            End If
        End If

        ' The defaults give a 10 x 10 x 1.5 cap over a 4 x 4 grid of 1.2-diameter piles, 40 long
        ' and 4 apart.
        If bSetDefaults Then
            Me.m_Material = "Concrete"
            Me.m_FootingType = FootingTypes.Individual
            Me.m_TotalLength = 10.0
            Me.m_TotalWidth = 10.0
            Me.m_TotalThickness = 1.5
            Me.m_PileDia = 1.2
            Me.m_PileLength = 40.0
            Me.m_NPilesX = 4
            Me.m_NPilesY = 4
            Me.m_PileSpacingX = 4.0
            Me.m_PileSpacingY = 4.0
            Me.m_AverageKs = 1000.0
            Me.m_NKZones = 5
            ' Five zones over 40 gives a thickness of 40 / 5 = 8.0 per zone, each with Ks 1000.
            Me.m_SoilData = New cSoilDataForK(m_NKZones, Me.m_PileLength / m_NKZones, m_AverageKs)
            Me.ImageName = "Footing_Pile_Group"
        End If
    End Sub
    ''' <summary>
    ''' Returns a separate instance through the copy constructor. The soil data is cloned as well.
    ''' </summary>
    Public Overrides Function Clone() As cModelBase
        Return New cPileGroup(Me)
    End Function
    <Browsable(False)>
    Public Property PileDia() As Double
        Get
            Return m_PileDia
        End Get
        Set(ByVal Value As Double)
            m_PileDia = Value
        End Set
    End Property
    <Browsable(False)>
    Public Property PileLength() As Double
        Get
            Return m_PileLength
        End Get
        Set(ByVal Value As Double)
            m_PileLength = Value
        End Set
    End Property
    <Browsable(False)>
    Public Property NPilesX() As Integer
        Get
            Return m_NPilesX
        End Get
        Set(ByVal Value As Integer)
            m_NPilesX = Value
        End Set
    End Property
    <Browsable(False)>
    Public Property NPilesY() As Integer
        Get
            Return m_NPilesY
        End Get
        Set(ByVal Value As Integer)
            m_NPilesY = Value
        End Set
    End Property
    <Browsable(False)>
    Public Property PileSpacingX() As Double
        Get
            Return m_PileSpacingX
        End Get
        Set(ByVal Value As Double)
            m_PileSpacingX = Value
        End Set
    End Property
    <Browsable(False)>
    Public Property PileSpacingY() As Double
        Get
            Return m_PileSpacingY
        End Get
        Set(ByVal Value As Double)
            m_PileSpacingY = Value
        End Set
    End Property
    ''' <summary>
    ''' Setting this discards any edited soil layers and rebuilds m_NKZones equal zones that all
    ''' carry the new value.
    ''' </summary>
    <Browsable(False)>
    Public Property AverageKs() As Double
        Get
            Return m_AverageKs
        End Get
        Set(ByVal value As Double)
            m_AverageKs = value
            ' The zone length is taken from the current pile length. If the pile length is changed
            ' later, the layers are not rebuilt; GetFrameObjects reconciles them through FixLayers
            ' instead.
            m_SoilData = New cSoilDataForK(m_NKZones, m_PileLength / m_NKZones, m_AverageKs)
        End Set
    End Property
    ''' <summary>
    ''' Setting the zone count also rebuilds the layers and discards custom values. With zero zones,
    ''' the Double division gives Infinity instead of throwing.
    ''' </summary>
    <Browsable(False)>
    Public Property NKZones() As Integer
        Get
            Return m_NKZones
        End Get
        Set(ByVal value As Integer)
            m_NKZones = value
            m_SoilData = New cSoilDataForK(m_NKZones, m_PileLength / m_NKZones, m_AverageKs)
        End Set
    End Property
    ''' <summary>
    ''' Replaces the soil layers directly, without checking them against the pile length or zone
    ''' count.
    ''' </summary>
    <Browsable(False)>
    Public Property SoilData() As cSoilDataForK
        Get
            Return m_SoilData
        End Get
        Set(ByVal Value As cSoilDataForK)
            m_SoilData = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads the record laid down by WriteSelf. A version 1 record holds only base data, so the
    ''' pile fields and soil layers keep the values the instance already had.
    ''' </summary>
    Protected Overrides Sub ReadSelf(ByVal stream As ZenvoTia.IStreamRead)
        If stream Is Nothing Then
            Throw New cException(cException.eType.Stream)
        End If
        With stream
            .ReadStart()
            Dim thisVersion As Integer
            ' The read order must mirror WriteSelf: version first, then the base data, then (from
            ' version 2) the pile fields and soil layers.
            .Read("s_ClassVersion", thisVersion)
            ' Any version other than 1 or 2 throws FileVersion before further data is read.
            If thisVersion <= 0 OrElse s_ClassVersion < thisVersion Then
                Throw New cException(cException.eType.FileVersion)
            End If
            ' True for every version that passes the check above.
            If thisVersion <= 2 Then

                ' The base record sits between the version number and the pile fields, so it has
                ' to be read here, in the same position WriteSelf writes it.
                Call MyBase.ReadSelf(stream)
                If thisVersion >= 2 Then
                    .Read("PileDia", m_PileDia) : .Read("PileLength", m_PileLength) : .Read("NPilesX", m_NPilesX) : .Read("NPilesY", m_NPilesY)
                    .Read("PileSpacingX", m_PileSpacingX) : .Read("PileSpacingY", m_PileSpacingY) : .Read("AverageKs", m_AverageKs) : .Read("NKZones", m_NKZones)
                    Dim nLayers As Integer
                    .Read("SoilLayers", nLayers)
                    ' A fresh container is sized from the stored layer count and then filled in
                    ' place. Reading the layers this way relies on the constructor creating
                    ' nLayers layer entries.
                    m_SoilData = New cSoilDataForK(nLayers, 0.0, 0.0)
                    .Read("UseAsDefult", m_SoilData.UseAsDefult)
                    ' Each layer is stored as a thickness followed by a KVal. With zero layers the
                    ' loop does not run.
                    For k As Integer = 0 To nLayers - 1
                        .Read("Thickness", m_SoilData.Layers(k).Thickness) : .Read("KVal", m_SoilData.Layers(k).KVal)
                    Next
                End If

            Else

                ' Reached only when thisVersion is above 2, which the check above already rules
                ' out.
                Throw New cException(cException.eType.FileVersion)

            End If
            .ReadEnd()
        End With
    End Sub

    ''' <summary>
    ''' Writes the type name, the version, the base record, the eight pile fields, the layer count,
    ''' the UseAsDefult flag, and then one thickness and KVal pair per layer.
    ''' </summary>
    Protected Overrides Sub WriteSelf(ByVal stream As ZenvoTia.IStreamWrite)
        If stream Is Nothing Then
            Throw New cException(cException.eType.Stream)
        End If
        ' The start marker carries the runtime type name. The version is written before the With
        ' block, but to the same stream, so it still comes first.
        stream.WriteStart(Me.GetType().ToString)
        stream.Write("s_ClassVersion", s_ClassVersion)
        With stream
            Call MyBase.WriteSelf(stream)
            .Write("PileDia", m_PileDia) : .Write("PileLength", m_PileLength) : .Write("NPilesX", m_NPilesX) : .Write("NPilesY", m_NPilesY)
            .Write("PileSpacingX", m_PileSpacingX) : .Write("PileSpacingY", m_PileSpacingY) : .Write("AverageKs", m_AverageKs) : .Write("NKZones", m_NKZones)
            ' The layer count comes from the actual layers, not from m_NKZones, so ReadSelf sizes
            ' its container from this number.
            .Write("SoilLayers", m_SoilData.Layers.Count) : .Write("UseAsDefult", m_SoilData.UseAsDefult)
            For k As Integer = 0 To m_SoilData.Layers.Count - 1
                .Write("Thickness", m_SoilData.Layers(k).Thickness) : .Write("KVal", m_SoilData.Layers(k).KVal)
            Next
            .WriteEnd()
        End With
    End Sub
    ''' <summary>
    ''' Builds the display mesh in local coordinates, with the cap near z = 0 and the piles hanging
    ''' below it, then moves the whole mesh to the origin. The colours come from the application
    ''' display settings, not from inDS.
    ''' </summary>
    Public Overrides Function GetGeometicMesh(ByVal inDS As cDisplaySettings) As cGMEntities
        ' This changes the mesh preferences the caller passed in, and the change stays after the
        ' call returns.
        inDS.MeshPrefs.ParentType = "Pylon"
        Dim geoMesh As cGMEntities = New cGMEntities(0)

        ' get the pile cap geometric mesh
        Dim T As Double = Me.m_TotalThickness
        Dim x As sPlateRectangle = New sPlateRectangle(m_TotalLength, m_TotalWidth, m_TotalThickness, New sPoint3D(0.0, 0.0, 0.0), New sPoint3D(0.0, 0.0, T), -m_TotalThickness / 2)
        Dim msh As cGMEntities = x.GetLocalMesh(inDS.MeshPrefs)
        msh.AssignColor(xApp.DisplaySettings.GetColorForObjectTag(Me, BridgeObjectDisplayTags.Footing))
        ' Shifts the cap down by half its thickness. The piles below are placed relative to that
        ' thickness.
        msh.Move(0.0, 0.0, -m_TotalThickness / 2.0)
        geoMesh.Add(msh)

        ' get the pile group geometric mesh for NPilesX x NPilesY piles - x direction is parallel to bridge
        Dim halfXs As Double = (m_NPilesX - 1) * m_PileSpacingX / 2.0
        Dim halfYs As Double = (m_NPilesY - 1) * m_PileSpacingY / 2.0
        For i As Integer = 1 To m_NPilesX
            Dim dxp As Double = (i - 1) * m_PileSpacingX
            For j As Integer = 1 To m_NPilesY
                Dim dyp As Double = (j - 1) * m_PileSpacingY
                ' Each pile starts as a cylinder of radius D/2 running upward from z = 0 to z =
                ' PileLength.
                Dim y As sCylinder = New sCylinder(m_PileDia / 2.0, New sPoint3D(0.0, 0.0, 0.0), New sPoint3D(0.0, 0.0, m_PileLength))
                Dim pilemesh As cGMEntities = y.GetGlobalMesh(inDS.MeshPrefs, 0, 0)
                ' Lowering by PileLength + T moves the cylinder to span from -(L + T) to -T, so
                ' its top ends one cap thickness below the local origin.
                pilemesh.Move(dxp - halfXs, dyp - halfYs, -(m_PileLength + m_TotalThickness))
                pilemesh.AssignColor(xApp.DisplaySettings.GetColorForObjectTag(Me, BridgeObjectDisplayTags.Piles))
                geoMesh.Add(pilemesh)
            Next
        Next
        ' move the geometic mesh by the center of the foundation
        geoMesh.Move(m_X0, m_Y0, m_Z0)
        Return geoMesh
    End Function
    ''' <summary>
    ''' Splits each pile into frame segments, one per soil layer, each with that layer's spring
    ''' value. The segments hang from z = 0 down to the tip, are shifted to the centred grid
    ''' position, and are then moved to the origin.
    ''' </summary>
    Public Overrides Function GetFrameObjects() As List(Of cSAPFrame)
        Dim objs As New List(Of cSAPFrame)
        'PileLength was divided into layers of soil in the pile dialog, get'em and create frames.  H1 could be > total length
        m_SoilData.FixLayers(m_PileLength) ' reset H1 to make sure we have the same total length as H1
        ' Uses the same centring as the mesh and the restraints, so frame positions match the
        ' restraint points.
        Dim halfXSpacing As Double = (m_NPilesX - 1) * m_PileSpacingX / 2.0
        Dim halfYSpacing As Double = (m_NPilesY - 1) * m_PileSpacingY / 2.0
        ' A running count across all piles, so frame names run Name-Pile1, Name-Pile2 and so on
        ' without repeating. With the default 4 x 4 grid and 5 layers, the last name is
        ' Name-Pile80.
        Dim kk As Integer = 0
        For i As Integer = 1 To m_NPilesX
            Dim dxp As Double = (i - 1) * m_PileSpacingX
            For j As Integer = 1 To m_NPilesY
                Dim dyp As Double = (j - 1) * m_PileSpacingY
                Dim z1 As Double = 0.0
                Dim z2 As Double = 0.0
                ' Depth walks down from z1 = 0, each layer adding its own thickness. With layers
                ' of 8 on a 40 pile, the segments are 0 to -8, -8 to -16, and so on down to -32 to
                ' -40.
                If Me.SoilData.Layers IsNot Nothing AndAlso Me.SoilData.Layers.Count > 0 Then
                    For k As Integer = 0 To SoilData.Layers.Count - 1
                        z2 = z1 - m_SoilData.Layers(k).Thickness
                        ' Clips a layer that would pass the tip. With five layers of 9 on a 40
                        ' pile, the last segment runs from -36 to -40 instead of -45. If the
                        ' layers add up to less than the pile length, the frames stop at the last
                        ' layer.
                        If z2 < -m_PileLength Then
                            z2 = -m_PileLength
                        End If
                        ' Layers lying wholly below the tip, after clipping, give zero-length
                        ' segments. These are skipped, so they take no name number.
                        If Math.Abs(z1 - z2) > 0 Then
                            kk += 1
                            Dim fr As New cSAPFrame
                            ' All segments share one section name and a section sized D by D, so
                            ' the analysis sees a single pile section type.
                            fr.Name = Name & "-Pile" & kk
                            fr.XSname = Name & "-Piles"
                            fr.Pt1 = New cSAPPoint(0.0, 0.0, z1)
                            fr.Pt2 = New cSAPPoint(0.0, 0.0, z2)
                            fr.StartXs = New cSAPFrameSection(fr.XSname, m_PileDia, m_PileDia)
                            fr.EndXs = fr.StartXs
                            ' spring constant for pier frame support
                            fr.KSpring = m_SoilData.Layers(k).KVal
                            fr.Move(dxp - halfXSpacing, dyp - halfYSpacing, 0.0) ' shift local y coord to model y coord
                            fr.Move(m_X0, m_Y0, m_Z0)
                            objs.Add(fr)
                        End If
                        z1 = z2
                    Next
                Else
                    ' With no layers, each pile becomes one full-length frame with zero spring.
                    z2 = -m_PileLength
                    If Math.Abs(z1 - z2) > 0 Then
                        kk += 1
                        Dim fr As New cSAPFrame
                        fr.Name = Name & "-Pile" & kk
                        fr.XSname = Name & "-Piles"
                        fr.Pt1 = New cSAPPoint(0.0, 0.0, z1)
                        fr.Pt2 = New cSAPPoint(0.0, 0.0, z2)
                        fr.StartXs = New cSAPFrameSection(fr.XSname, m_PileDia, m_PileDia)
                        fr.EndXs = fr.StartXs
                        ' spring constant for pier frame support
                        fr.KSpring = 0.0
                        fr.Move(dxp - halfXSpacing, dyp - halfYSpacing, 0.0) ' shift local y coord to model y coord
                        fr.Move(m_X0, m_Y0, m_Z0)
                        objs.Add(fr)
                    End If
                End If
            Next
        Next
        Return objs
    End Function
    ''' <summary>
    ''' Meshes the cap as flat shells at z = 0, one quad for each cell of the pile grid, with
    ''' corners on the pile centres. With a 4 x 4 grid at spacing 4, this gives 9 shells of 4 x 4
    ''' that cover -6 to 6. The cap area beyond the outer piles is not included.
    ''' </summary>
    Public Overrides Function GetShellObjects() As cSAPShells
        Dim shellz As New cSAPShells
        Dim halfXSpacing As Double = (m_NPilesX - 1) * m_PileSpacingX / 2.0
        Dim halfYSpacing As Double = (m_NPilesY - 1) * m_PileSpacingY / 2.0
        ' Runs one fewer time than the pile count, so a single row or column of piles gives no
        ' shells.
        For i As Integer = 1 To m_NPilesX - 1
            Dim dxa As Double = (i - 1) * m_PileSpacingX
            Dim dxb As Double = (i) * m_PileSpacingX
            For j As Integer = 1 To m_NPilesY - 1
                Dim dya As Double = (j - 1) * m_PileSpacingY
                Dim dyb As Double = j * m_PileSpacingY
                ' make a shell
                Dim shpoints As New cSAPPoints
                ' Holds four entries, indices 0 to 3, one thickness for each corner. All four get
                ' the cap thickness.
                Dim shthickness(3) As Double
                shpoints.Add(New cSAPPoint(dxa, dya, 0.0))
                shpoints.Add(New cSAPPoint(dxb, dya, 0.0))
                shpoints.Add(New cSAPPoint(dxb, dyb, 0.0))
                shpoints.Add(New cSAPPoint(dxa, dyb, 0.0))
                shthickness(0) = m_TotalThickness
                shthickness(1) = m_TotalThickness
                shthickness(2) = m_TotalThickness
                shthickness(3) = m_TotalThickness
                ' Material and section names are fixed strings, so m_Material has no effect on the
                ' shells.
                Dim sh As New cSAPShell(shpoints, shthickness, "Concrete", "Pilecap")
                sh.Move(-halfXSpacing, -halfYSpacing, 0.0)
                sh.Move(m_X0, m_Y0, m_Z0)
                shellz.Add(sh)
            Next
        Next
        Return shellz
    End Function
    ''' <summary>
    ''' Places one restraint at each pile tip, z = -PileLength, which is the same point where the
    ''' last frame segment of that pile ends.
    ''' </summary>
    Public Overrides Function GetRestraints() As List(Of cSAPRestraint)
        Dim restraints As New List(Of cSAPRestraint)
        Dim halfXSpacing As Double = (m_NPilesX - 1) * m_PileSpacingX / 2.0
        Dim halfYSpacing As Double = (m_NPilesY - 1) * m_PileSpacingY / 2.0
        For i As Integer = 1 To m_NPilesX
            Dim dxp As Double = (i - 1) * m_PileSpacingX
            For j As Integer = 1 To m_NPilesY
                Dim dyp As Double = (j - 1) * m_PileSpacingY
                ' Uses the same centring as GetFrameObjects. If the pile grid math changes in one
                ' of these methods, it has to change in the others too.
                Dim r As New cSAPRestraint(dxp - halfXSpacing, dyp - halfYSpacing, -m_PileLength)
                r.Point.Move(m_X0, m_Y0, m_Z0)
                restraints.Add(r)
            Next
        Next
        Return restraints
    End Function
    ''' <summary>
    ''' The getter builds a new single-tab list on every read, and the setter ignores the value it
    ''' is given.
    ''' </summary>
    <Browsable(False)>
    Overrides Property SubPropertyObjects As List(Of cSubProperyObject)
        Get
            ' The tab holds a reference to this instance, so edits made through it change this
            ' object directly.
            Dim tabprofs As New List(Of cSubProperyObject)
            tabprofs.Add(New cTabProperties(Me, "Properties"))
            Return tabprofs
        End Get
        Set(value As List(Of cSubProperyObject))

        End Set
    End Property

#Region " Shadowed Attribute Classes "

    'sort the options
    Public Class PropertyNameSorter
        Inherits cPropertyNameSorterBase
        ''' <summary>
        ''' An empty sort order is passed to the base sorter for the top-level properties.
        ''' </summary>
        Public Sub New()
            Me.SortOrder = {}
        End Sub
    End Class
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase
        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub
        ''' <summary>
        ''' Points the shared attribute base at cPileGroup, so lookups for these attributes are made
        ''' against this type.
        ''' </summary>
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cPileGroup)
            End Get
        End Property
    End Class
    Public Class cCategoryAttribute
        Inherits cCategoryAttributeBase
        Public Sub New(ByVal CategoryData As String)
            MyBase.New(CategoryData)
        End Sub
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cPileGroup)
            End Get
        End Property
        Public ReadOnly Property Description As String
            Get
                ' Passes the category text, together with the owning type's full name, to
                ' cI18N.GT.
                Return cI18N.GT([Category], MyType.FullName)
            End Get
        End Property
    End Class
    Public Class cDisplayNameAttribute
        Inherits cDisplayNameAttributeBase
        Public Sub New(ByVal DisplayText As String)
            MyBase.New(DisplayText)
        End Sub
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cPileGroup)
            End Get
        End Property
    End Class
    Public Class cUserTableAttribute
        Inherits cUserTableAttributeBase
        Public Sub New(ByVal DefaultUserFieldName As String, _
                       ByVal ShowField As Boolean, Optional ByVal RepeatFieldAtTableBreaks As Boolean = False)
            MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
        End Sub
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cPileGroup)
            End Get
        End Property
    End Class
#End Region
    ''' <summary>
    ''' A property-grid view of one pile group. Every property reads and writes through Parent, so
    ''' the tab holds no data of its own.
    ''' </summary>
    <TypeConverterAttribute(GetType(cTabProperties.PropertyNameSorter))>
    Private Class cTabProperties
        Inherits cSubProperyObject

        ''' <summary>
        ''' Category strings used by the cCategory attributes below. Each property names one of
        ''' these four groups.
        ''' </summary>
        Protected Const CategoryGeneral As String = "General\4"
        Protected Const CategoryPileCap As String = "Pile Cap\3"
        Protected Const CategoryPileGroup As String = "Pile Group\2"
        Protected Const CategorySoilProperties As String = "Soil Properties\1"

        ''' <summary>
        ''' Set once in the constructor. Every property dereferences it without checking it for
        ''' Nothing.
        ''' </summary>
        Private _Parent As cPileGroup

        <Browsable(False)>
        Public Property Parent As cPileGroup
            Get
                Return _Parent
            End Get
            Set(ByVal value As cPileGroup)
                _Parent = value
            End Set
        End Property
        ''' <summary>
        ''' Sets the parent before anything else, because the properties and the browsable update
        ''' read through it.
        ''' </summary>
        Sub New(ByVal inObj As cPileGroup, ByVal inCap As String)
            Parent = inObj
            Caption = inCap
            UpdateBrowsableProperties()
        End Sub
#Region " General "

        <Browsable(True), _
         [ReadOnly](False), _
         cCategory(CategoryGeneral), _
         cDisplayName("Material Type"), _
         cDescription("Material Type to be used for this Pier.")>
        Public Property Material As String
            Get
                Return Parent.Material
            End Get
            Set(ByVal Value As String)
                Parent.Material = Value
            End Set
        End Property
        ''' <summary>
        ''' Returning False tells the property grid and designers that the value is never changed
        ''' from its default. It is never shown in bold and never serialised by them. The same holds
        ''' for every ShouldSerialize function in this tab.
        ''' </summary>
        Private Function ShouldSerializeMaterial() As Boolean
            Return False
        End Function
#End Region

#Region " Pile Cap "

        ''' <summary>
        ''' Shown but read-only in the grid. The setter can still be reached from code.
        ''' </summary>
        <Browsable(True), _
         [ReadOnly](True), _
         cCategory(CategoryPileCap), _
         cDisplayName("Footing Type"), _
         cDescription("Select the type of footing to be used."), _
         TypeConverterAttribute(GetType(cEnumTypeConverter))>
        Public Property FootingType As FootingTypes
            Get
                Return Parent.FootingType
            End Get
            Set(ByVal Value As FootingTypes)
                Parent.FootingType = Value
            End Set
        End Property
        Private Function ShouldSerializeFootingType() As Boolean
            Return False
        End Function

        <Browsable(True), _
          [ReadOnly](False), _
          cCategory(CategoryPileCap), _
          cDisplayName("Total Length, Lx"), _
          cDescription("Total length of footing along the bridge axis."), _
          Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)), _
          TypeConverterAttribute(GetType(cGlobalConverter))>
        Public Property TotalLength() As Double
            Get
                Return Parent.TotalLength
            End Get
            Set(ByVal Value As Double)
                Parent.TotalLength = Value
            End Set
        End Property
        Private Function ShouldSerializeTotalLength() As Boolean
            Return False
        End Function

        <Browsable(True), _
          [ReadOnly](False), _
          cCategory(CategoryPileCap), _
          cDisplayName("Total Width, Ly"), _
          cDescription("Total length of footing transverse to the bridge axis."), _
          Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)), _
          TypeConverterAttribute(GetType(cGlobalConverter))>
        Public Property TotalWidth() As Double
            Get
                Return Parent.TotalWidth
            End Get
            Set(ByVal Value As Double)
                Parent.TotalWidth = Value
            End Set
        End Property
        Private Function ShouldSerializeTotalWidth() As Boolean
            Return False
        End Function

        <Browsable(True), _
         [ReadOnly](False), _
         cCategory(CategoryPileCap), _
         cDisplayName("Thickness, T"), _
         cDescription("Total thickness of footing."), _
         Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)), _
         TypeConverterAttribute(GetType(cGlobalConverter))>
        Public Property TotalThickness() As Double
            Get
                Return Parent.TotalThickness
            End Get
            Set(ByVal Value As Double)
                Parent.TotalThickness = Value
            End Set
        End Property
        Private Function ShouldSerializeTotalThickness() As Boolean
            Return False
        End Function
#End Region

#Region " Pile Group "

        <Browsable(True), _
       [ReadOnly](False), _
       cCategory(CategoryPileGroup), _
       cDisplayName("Pile Diameter, D"), _
       cDescription("Diameter of each Pile."), _
       Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)), _
       TypeConverterAttribute(GetType(cGlobalConverter))>
        Public Property PileDia() As Double
            Get
                Return Parent.PileDia
            End Get
            Set(ByVal Value As Double)
                Parent.PileDia = Value
            End Set
        End Property
        Private Function ShouldSerializePileDia() As Boolean
            Return False
        End Function

        <Browsable(True),
       [ReadOnly](False),
       cCategory(CategoryPileGroup),
       cDisplayName("Pile Length, H1"),
       cDescription("Total Pile Length, from bottom of footing to tip of pile."),
       Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)),
       TypeConverterAttribute(GetType(cGlobalConverter))>
        Public Property PileLength() As Double
            Get
                Return Parent.PileLength
            End Get
            Set(ByVal Value As Double)
                Parent.PileLength = Value
            End Set
        End Property
        Private Function ShouldSerializePileLength() As Boolean
            Return False
        End Function

        <Browsable(True),
       [ReadOnly](False),
       cCategory(CategoryPileGroup),
       cDisplayName("Number of Piles - Nx"),
       cDescription("Number of Piles along bridge axis."),
       Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)),
       TypeConverterAttribute(GetType(cGlobalConverter))>
        Public Property NPilesX() As Integer
            Get
                Return Parent.NPilesX
            End Get
            Set(ByVal Value As Integer)
                Parent.NPilesX = Value
            End Set
        End Property
        Private Function ShouldSerializeNPilesX() As Boolean
            Return False
        End Function
        <Browsable(True),
       [ReadOnly](False),
       cCategory(CategoryPileGroup),
       cDisplayName("Number of Piles - Ny"),
       cDescription("Number of Piles transverse to bridge axis."),
       Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)),
       TypeConverterAttribute(GetType(cGlobalConverter))>
        Public Property NPilesY() As Integer
            Get
                Return Parent.NPilesY
            End Get
            Set(ByVal Value As Integer)
                Parent.NPilesY = Value
            End Set
        End Property
        Private Function ShouldSerializeNPilesY() As Boolean
            Return False
        End Function

        <Browsable(True),
     [ReadOnly](False),
     cCategory(CategoryPileGroup),
     cDisplayName("Pile Spacing - Sx"),
     cDescription("Pile spacing along bridge axis."),
     Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)),
     TypeConverterAttribute(GetType(cGlobalConverter))>
        Public Property PileSpacingX() As Double
            Get
                Return Parent.PileSpacingX
            End Get
            Set(ByVal Value As Double)
                Parent.PileSpacingX = Value
            End Set
        End Property
        Private Function ShouldSerializePileSpacingX() As Boolean
            Return False
        End Function

        <Browsable(True),
     [ReadOnly](False),
     cCategory(CategoryPileGroup),
     cDisplayName("Pile Spacing - Sy"),
     cDescription("Pile spacing transverse to bridge axis."),
     Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)),
     TypeConverterAttribute(GetType(cGlobalConverter))>
        Public Property PileSpacingY() As Double
            Get
                Return Parent.PileSpacingY
            End Get
            Set(ByVal Value As Double)
                Parent.PileSpacingY = Value
            End Set
        End Property
        Private Function ShouldSerializePileSpacingY() As Boolean
            Return False
        End Function

#End Region

#Region " Soil Properties "

        ''' <summary>
        ''' Edits go through the parent's AverageKs setter, which rebuilds the soil layers. Any
        ''' per-zone values entered earlier in the zone editor are lost.
        ''' </summary>
        <Browsable(True), _
        [ReadOnly](False), _
        cCategory(CategorySoilProperties), _
        cDisplayName("Average Ks"), _
        cDescription("Average lateral modulus of subgrade reaction."), _
        Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)), _
        TypeConverterAttribute(GetType(cGlobalConverter)), _
        cUnit(cDisplayUnit.eType.ModulusOfSubgradeReaction)>
        Public Property AverageKs() As Double
            Get
                Return Parent.AverageKs
            End Get
            Set(ByVal Value As Double)
                Parent.AverageKs = Value
            End Set
        End Property
        Private Function ShouldSerializeAverageKs() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Changing the zone count in the grid also rebuilds the layers, each getting the current
        ''' average Ks.
        ''' </summary>
        <Browsable(True),
        [ReadOnly](False),
        cCategory(CategorySoilProperties),
        cDisplayName("Total Number of Ks Zones, N"),
        cDescription("Number zones of different values lateral modulus of subgrade reaction."),
        Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)),
        TypeConverterAttribute(GetType(cGlobalConverter))>
        Public Property NKZones() As Integer
            Get
                Return Parent.NKZones
            End Get
            Set(ByVal Value As Integer)
                Parent.NKZones = Value
            End Set
        End Property
        Private Function ShouldSerializeNKZones() As Boolean
            Return False
        End Function

        <Browsable(True),
        [ReadOnly](False),
        cCategory(CategorySoilProperties),
        cDisplayName("Ks Values in Zones"),
        cDescription("Values of values lateral modulus of subgrade reaction in zones."),
        Editor(GetType(cSoilDataForKEditor), GetType(Drawing.Design.UITypeEditor)),
        TypeConverterAttribute(GetType(TypeConverter))>
        Public Property SoilData() As cSoilDataForK
            Get
                Return Parent.SoilData
            End Get
            Set(ByVal Value As cSoilDataForK)
                Parent.SoilData = Value
            End Set
        End Property
        Private Function ShouldSerializeSoilData() As Boolean
            Return False
        End Function
#End Region

        ''' <summary>
        ''' Adds nothing to the base behaviour here.
        ''' </summary>
        Friend Overrides Sub UpdateBrowsableProperties()
            MyBase.UpdateBrowsableProperties()
        End Sub
        ''' <summary>
        ''' Because this nested class is closer in scope, the cDisplayName attributes in this tab
        ''' bind to it and report cTabProperties. The cCategory and cDescription attributes bind to
        ''' the cPileGroup versions instead.
        ''' </summary>
        Public Class cDisplayNameAttribute
            Inherits cDisplayNameAttributeBase
            Public Sub New(ByVal DisplayText As String)
                MyBase.New(DisplayText)
            End Sub
            Protected Overrides ReadOnly Property MyType As Type
                Get
                    Return GetType(cTabProperties)
                End Get
            End Property
        End Class
        ''' <summary>
        ''' Fixes the grid order from General down to the soil data. The names are taken from
        ''' lambdas rather than literal strings, and a property added to the tab must also be added
        ''' here.
        ''' </summary>
        Public Class PropertyNameSorter
            Inherits cPropertyNameSorterBase
            Sub New()
                Me.SortOrder = New String() {
                    GetPropertyName(Of cTabProperties, String)(Function(obj As cTabProperties) obj.Material),
                    GetPropertyName(Of cTabProperties, FootingTypes)(Function(obj As cTabProperties) obj.FootingType),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj As cTabProperties) obj.TotalLength),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj As cTabProperties) obj.TotalWidth),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj As cTabProperties) obj.TotalThickness),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj As cTabProperties) obj.PileDia),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj As cTabProperties) obj.PileLength),
                    GetPropertyName(Of cTabProperties, Integer)(Function(obj As cTabProperties) obj.NPilesX),
                    GetPropertyName(Of cTabProperties, Integer)(Function(obj As cTabProperties) obj.NPilesY),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj As cTabProperties) obj.PileSpacingX),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj As cTabProperties) obj.PileSpacingY),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj As cTabProperties) obj.AverageKs),
                    GetPropertyName(Of cTabProperties, Integer)(Function(obj As cTabProperties) obj.NKZones),
                    GetPropertyName(Of cTabProperties, cSoilDataForK)(Function(obj As cTabProperties) obj.SoilData)}
            End Sub
        End Class
    End Class
End Class
