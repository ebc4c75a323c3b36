' Models a diamond-frame bridge pylon: two lower legs that spread from the base out to the knee
' height H1, two middle legs that close in to a joint at H2, one shaft from there to the tip, and
' one horizontal beam across the lower legs. The dimensions sit in private fields that are filled
' by the constructors, the unit-dependent defaults, the guarded properties or ReadSelf. Every
' output method reads those same fields, so an edit made through the property-grid wrapper
' cTabProperties appears in the display mesh, the bounds and the analysis frames on their next
' call. GetGeometicMesh builds solids about a local origin, then rotates them by m_AngZ and moves
' them to the origin fields. GetFrameObjects and GetRestraints lay their nodes across the local y
' axis and only translate them. Files store a version number first, then the dimensions, then the
' base class data.
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Gr3D
Imports ZENLELIX.NAUtil.Common
Imports System.ComponentModel
Imports System.Drawing.Design
Imports ZENLELIX.NAUtil
Imports ZENLELIX.ZenvoTia.Units

''' <summary>
''' The outer PropertyNameSorter sets an empty SortOrder, so the ordered grid fields are the ones
''' exposed by the nested cTabProperties and its own sorter.
''' </summary>
<TypeConverter(GetType(cPylonDiamondFrame.PropertyNameSorter))> _
<cClassIDAttribute("13ec934b-7bc5-4fb4-bef8-1c1dfa706d43")> _
Public Class cPylonDiamondFrame
    Inherits cPylon

    ''' <summary>
    ''' Written by WriteSelf and compared in ReadSelf; files with a larger or non-positive version
    ''' are rejected.
    ''' </summary>
    Private Const s_ClassVersion As Integer = 2

#Region " Properties "

    Private m_WidthBot As Double              ' Horizontal distance from left leg to right leg
    ''' <summary>
    ''' Leg spacing at the knee height H1, centre to centre. The WidthBot and WidthMid setters keep
    ''' this at least as large as m_WidthBot.
    ''' </summary>
    Private m_WidthMid As Double

    ''' <summary>
    ''' Section sizes in pairs: the *1 value is used at the start of a member and the *2 value at
    ''' its end. Bot covers the lower legs, Mid the middle legs and Top the single upper shaft. The
    ''' mesh tapers each member from *1 to *2, and the analysis frames get a start and an end
    ''' section built from the same pairs.
    ''' </summary>
    Private m_XSWidthBot1 As Double
    Private m_XSDepthBot1 As Double
    Private m_XSWidthBot2 As Double
    Private m_XSDepthBot2 As Double
    Private m_XSWidthMid1 As Double
    Private m_XSDepthMid1 As Double
    Private m_XSWidthMid2 As Double
    Private m_XSDepthMid2 As Double
    Private m_XSWidthTop1 As Double
    Private m_XSDepthTop1 As Double
    Private m_XSWidthTop2 As Double
    Private m_XSDepthTop2 As Double


    Private m_BeamBotHeight As Double ' Height of the bottom beam above the deck
    Private m_BeamBotWidth As Double      ' Total section width in local axis-2
    Private m_BeamBotDepth As Double      ' Total section depth in local axis-3


#End Region

#Region " Create / Destroy "

    ''' <summary>
    ''' Calls the base constructor with False, then runs Initialize only when asked. Passing False
    ''' leaves every field at zero until something else fills it.
    ''' </summary>
    Public Sub New(ByVal DoInitialize As Boolean)
        MyBase.New(False)
        If DoInitialize Then Initialize()
    End Sub

    ''' <summary>
    ''' The parameterless form always initializes.
    ''' </summary>
    Public Sub New()
        Me.New(True)
    End Sub

    ''' <summary>
    ''' Copy constructor; InitializeMeFrom copies this class's dimensions from the source, and Clone
    ''' relies on it.
    ''' </summary>
    Public Sub New(ByVal value As cPylonDiamondFrame)
        MyBase.New(False)
        InitializeMeFrom(value)
    End Sub

    ''' <summary>
    ''' Assigns every dimension directly and skips the property setters, so none of the ordering
    ''' rules on H1, H2, W1 and W2 are checked here. No base constructor is named, so the base's
    ''' parameterless one runs first.
    ''' </summary>
    Public Sub New(ByVal inName As String, _
                   ByVal inHeightAbove As Double, _
                   ByVal inHeightBelow As Double, _
                   ByVal inBotHeight As Double, _
                   ByVal inMidtHeight As Double, _
                   ByVal inWidthBot As Double, _
                   ByVal inWidthMid As Double, _
                   ByVal inXSWidthBot1 As Double, _
                   ByVal inXSDepthBot1 As Double, _
                   ByVal inXSWidthBot2 As Double, _
                   ByVal inXSDepthBot2 As Double, _
                   ByVal inXSWidthMid1 As Double, _
                   ByVal inXSDepthMid1 As Double, _
                   ByVal inXSWidthMid2 As Double, _
                   ByVal inXSDepthMid2 As Double, _
                   ByVal inXSWidthTop1 As Double, _
                   ByVal inXSDepthTop1 As Double, _
                   ByVal inXSWidthTop2 As Double, _
                   ByVal inXSDepthTop2 As Double, _
                   ByVal inBeamBotHeight As Double, _
                   ByVal inBeamBotWidth As Double, _
                   ByVal inBeamBotDepth As Double)

        Name = inName

        ' HA and HB are base-class heights. Their sum is the tip height used by the mesh, the
        ' bounds, the centre line and the top analysis node.
        m_HeightHA = inHeightAbove
        m_HeightHB = inHeightBelow
        m_HeightH1 = inBotHeight
        m_HeightH2 = inMidtHeight

        m_WidthBot = inWidthBot
        m_WidthMid = inWidthMid

        m_XSWidthBot1 = inXSWidthBot1
        m_XSDepthBot1 = inXSDepthBot1
        m_XSWidthBot2 = inXSWidthBot2
        m_XSDepthBot2 = inXSDepthBot2
        m_XSWidthMid1 = inXSWidthMid1
        m_XSDepthMid1 = inXSDepthMid1
        m_XSWidthMid2 = inXSWidthMid2
        m_XSDepthMid2 = inXSDepthMid2
        m_XSWidthTop1 = inXSWidthTop1
        m_XSDepthTop1 = inXSDepthTop1
        m_XSWidthTop2 = inXSWidthTop2
        m_XSDepthTop2 = inXSDepthTop2

        m_BeamBotHeight = inBeamBotHeight
        m_BeamBotWidth = inBeamBotWidth
        m_BeamBotDepth = inBeamBotDepth

    End Sub

    ''' <summary>
    ''' The base copy runs first. The dimensions here are copied only when the source is a
    ''' cPylonDiamondFrame; for Nothing or any other model type, the unit defaults, the 90 degree
    ''' orientation, the image and the pylon type are set instead.
    ''' </summary>
    Protected Overrides Sub InitializeMeFrom(ByVal inValue As cModelBase)
        MyBase.InitializeMeFrom(inValue)
        Dim DefaultValues As Boolean = True
        If Not inValue Is Nothing Then
            ' TryCast yields Nothing for a different subclass of cModelBase, so that case falls
            ' through to the defaults rather than throwing.
            Dim vValue As cPylonDiamondFrame = TryCast(inValue, cPylonDiamondFrame)
            If Not vValue Is Nothing Then
                DefaultValues = False

                m_HeightH1 = vValue.m_HeightH1
                m_HeightH2 = vValue.m_HeightH2

                m_WidthBot = vValue.m_WidthBot
                m_WidthMid = vValue.m_WidthMid

                m_XSWidthBot1 = vValue.m_XSWidthBot1
                m_XSDepthBot1 = vValue.m_XSDepthBot1
                m_XSWidthBot2 = vValue.m_XSWidthBot2
                m_XSDepthBot2 = vValue.m_XSDepthBot2
                m_XSWidthMid1 = vValue.m_XSWidthMid1
                m_XSDepthMid1 = vValue.m_XSDepthMid1
                m_XSWidthMid2 = vValue.m_XSWidthMid2
                m_XSDepthMid2 = vValue.m_XSDepthMid2
                m_XSWidthTop1 = vValue.m_XSWidthTop1
                m_XSDepthTop1 = vValue.m_XSDepthTop1
                m_XSWidthTop2 = vValue.m_XSWidthTop2
                m_XSDepthTop2 = vValue.m_XSDepthTop2

                m_BeamBotHeight = vValue.m_BeamBotHeight
                m_BeamBotWidth = vValue.m_BeamBotWidth
                m_BeamBotDepth = vValue.m_BeamBotDepth

            End If
        End If

        ' Only this branch sets m_AngZ, ImageName and m_PylonType. A copy keeps whatever the base
        ' copy and the source supplied for them.
        If DefaultValues Then
            InitializeDefaultValues()
            m_AngZ = 90

            ImageName = "Pylon_Diamond"
            m_PylonType = BridgePylonTypes.DiamondFrame

        End If

    End Sub

    ''' <summary>
    ''' Sets a default pylon in the current database length unit. Imperial values are written in
    ''' inches and scaled to feet; metric values are written in meters and scaled to centimeters or
    ''' millimeters. A unit matched by neither Case leaves every dimension at zero.
    ''' </summary>
    Private Sub InitializeDefaultValues()
        Dim convFac As Double = 1
        Select Case NAUtil.Common.xApp.WorkUnits.DBLengthUnit
            Case eLengthUnitType.Inches, eLengthUnitType.Feet
                If NAUtil.Common.xApp.WorkUnits.DBLengthUnit = eLengthUnitType.Feet Then
                    ' Feet use one twelfth of the inch values: H1 804 in becomes 67 ft, and a 60
                    ' in by 84 in leg becomes 5 ft by 7 ft.
                    convFac = 1 / 12
                Else
                    convFac = 1
                End If

                m_HeightH1 = 804 * convFac
                m_HeightH2 = 1980 * convFac

                m_WidthBot = 804 * convFac
                m_WidthMid = 804 * convFac

                m_XSWidthBot1 = 60 * convFac
                m_XSDepthBot1 = 84 * convFac
                m_XSWidthBot2 = 60 * convFac
                m_XSDepthBot2 = 84 * convFac
                m_XSWidthMid1 = 60 * convFac
                m_XSDepthMid1 = 84 * convFac
                m_XSWidthMid2 = 60 * convFac
                m_XSDepthMid2 = 84 * convFac
                m_XSWidthTop1 = 60 * convFac
                m_XSDepthTop1 = 84 * convFac
                m_XSWidthTop2 = 60 * convFac
                m_XSDepthTop2 = 84 * convFac

                m_BeamBotHeight = 804 * convFac
                m_BeamBotWidth = 42 * convFac
                m_BeamBotDepth = 60 * convFac

            ' In meters H1 is 20 and H2 is 50; centimeters multiply by 100 (2000, 5000) and
            ' millimeters by 1000 (20000, 50000).
            Case eLengthUnitType.Millimeters, eLengthUnitType.Centimeters, eLengthUnitType.Meters

                If NAUtil.Common.xApp.WorkUnits.DBLengthUnit = eLengthUnitType.Meters Then
                    convFac = 1
                ElseIf NAUtil.Common.xApp.WorkUnits.DBLengthUnit = eLengthUnitType.Centimeters Then
                    convFac = 100
                Else
                    convFac = 1000
                End If

                m_HeightH1 = 20 * convFac
                m_HeightH2 = 50 * convFac

                m_WidthBot = 20 * convFac
                m_WidthMid = 20 * convFac

                m_XSWidthBot1 = 1.5 * convFac
                m_XSDepthBot1 = 2 * convFac
                m_XSWidthBot2 = 1.5 * convFac
                m_XSDepthBot2 = 2 * convFac
                m_XSWidthMid1 = 1.5 * convFac
                m_XSDepthMid1 = 2 * convFac
                m_XSWidthMid2 = 1.5 * convFac
                m_XSDepthMid2 = 2 * convFac
                m_XSWidthTop1 = 1.5 * convFac
                m_XSDepthTop1 = 2 * convFac
                m_XSWidthTop2 = 1.5 * convFac
                m_XSDepthTop2 = 2 * convFac

                m_BeamBotHeight = 20 * convFac
                m_BeamBotWidth = 1 * convFac
                m_BeamBotDepth = 1.5 * convFac


        End Select


    End Sub

    ''' <summary>
    ''' Returns a new instance filled through the copy constructor, so only the fields copied by
    ''' InitializeMeFrom and its base carry over.
    ''' </summary>
    Public Overrides Function Clone() As cModelBase
        Return New cPylonDiamondFrame(Me)
    End Function

#End Region

#Region " Properties "

    ''' <summary>
    ''' Hidden here so the grid shows only the cTabProperties copy of this value; it forwards
    ''' unchanged to the base.
    ''' </summary>
    <Browsable(False)> _
    Public Overrides Property HeightAboveDeck() As Double
        Get
            Return MyBase.HeightAboveDeck
        End Get
        Set(ByVal value As Double)
            MyBase.HeightAboveDeck = value
        End Set
    End Property

    ''' <summary>
    ''' Knee height H1, stored in m_HeightH1; the grid labels it "Lower Height, H2".
    ''' </summary>
    <Browsable(False)> _
    Public Property BotHeight() As Double
        Get
            Return m_HeightH1
        End Get
        Set(ByVal value As Double)
            ' A value above H2 is silently dropped. To raise both heights, for example from H1 =
            ' 20, H2 = 50 to H1 = 60, H2 = 80, set MidtHeight to 80 first; setting BotHeight to 60
            ' first is ignored.
            If value <= m_HeightH2 Then m_HeightH1 = value
        End Set

    End Property

    <Browsable(False)> _
    Public Property MidtHeight() As Double
        Get
            Return m_HeightH2
        End Get
        Set(ByVal value As Double)
            ' Mirror rule: an H2 below the current H1 is silently dropped, which keeps H1 <= H2
            ' for edits made through the properties.
            If value >= m_HeightH1 Then m_HeightH2 = value
        End Set

    End Property

    <Browsable(False)> _
    Public Property WidthBot() As Double
        Get
            Return m_WidthBot
        End Get
        Set(ByVal value As Double)
            ' Only values strictly below W1 are accepted. With the defaults, where W1 and W2 are
            ' equal, even re-entering the same W2 is refused.
            If value < WidthMid Then m_WidthBot = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property WidthMid() As Double
        Get
            Return m_WidthMid
        End Get
        Set(ByVal value As Double)
            ' W1 is always stored, and W2 is pulled in to three quarters of it when it would
            ' otherwise be wider. For example, W2 = 20 with a new W1 of 16 gives W2 = 12, while a
            ' new W1 of 20 keeps W2 = 20.
            m_WidthMid = value
            If m_WidthBot > m_WidthMid Then m_WidthBot = m_WidthMid * 0.75
        End Set
    End Property

    ''' <summary>
    ''' The section size setters from here on store any value without checks. A zero *1 size later
    ''' makes the taper ratios in GetGeometicMesh divide by zero.
    ''' </summary>
    <Browsable(False)> _
    Public Property XSWidthBot1() As Double
        Get
            Return m_XSWidthBot1
        End Get
        Set(ByVal value As Double)
            m_XSWidthBot1 = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property XSDepthBot1() As Double
        Get
            Return m_XSDepthBot1
        End Get
        Set(ByVal value As Double)
            m_XSDepthBot1 = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property XSWidthBot2() As Double
        Get
            Return m_XSWidthBot2
        End Get
        Set(ByVal value As Double)
            m_XSWidthBot2 = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property XSDepthBot2() As Double
        Get
            Return m_XSDepthBot2
        End Get
        Set(ByVal value As Double)
            m_XSDepthBot2 = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property XSWidthMid1() As Double
        Get
            Return m_XSWidthMid1
        End Get
        Set(ByVal value As Double)
            m_XSWidthMid1 = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property XSDepthMid1() As Double
        Get
            Return m_XSDepthMid1
        End Get
        Set(ByVal value As Double)
            m_XSDepthMid1 = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property XSWidthMid2() As Double
        Get
            Return m_XSWidthMid2
        End Get
        Set(ByVal value As Double)
            m_XSWidthMid2 = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property XSDepthMid2() As Double
        Get
            Return m_XSDepthMid2
        End Get
        Set(ByVal value As Double)
            m_XSDepthMid2 = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property XSWidthTop1() As Double
        Get
            Return m_XSWidthTop1
        End Get
        Set(ByVal value As Double)
            m_XSWidthTop1 = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property XSDepthTop1() As Double
        Get
            Return m_XSDepthTop1
        End Get
        Set(ByVal value As Double)
            m_XSDepthTop1 = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property XSWidthTop2() As Double
        Get
            Return m_XSWidthTop2
        End Get
        Set(ByVal value As Double)
            m_XSWidthTop2 = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property XSDepthTop2() As Double
        Get
            Return m_XSDepthTop2
        End Get
        Set(ByVal value As Double)
            m_XSDepthTop2 = value
        End Set
    End Property

    ''' <summary>
    ''' H3 sets both the beam elevation and, through the lower-leg slope, its length in the mesh and
    ''' the analysis model. Nothing ties it to the range 0 to H1.
    ''' </summary>
    <Browsable(False)> _
    Public Property BeamBotHeight() As Double
        Get
            Return m_BeamBotHeight
        End Get
        Set(ByVal value As Double)
            m_BeamBotHeight = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property BeamBotWidth() As Double
        Get
            Return m_BeamBotWidth
        End Get
        Set(ByVal value As Double)
            m_BeamBotWidth = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property BeamBotDepth() As Double
        Get
            Return m_BeamBotDepth
        End Get
        Set(ByVal value As Double)
            m_BeamBotDepth = value
        End Set
    End Property

#End Region

#Region " File I/O "

    ''' <summary>
    ''' The reading order mirrors WriteSelf: start, version, dimensions (from version 2), base
    ''' data, end. Only versions 1 and 2 are accepted. Zero, negative and newer versions throw before any base data is read.
    ''' </summary>
    Protected Overrides Sub ReadSelf(ByVal stream As IStreamRead)
        ' Reads the fields in the same order WriteSelf writes them, so the two methods must change
        ' together.
        If stream Is Nothing Then Throw New cException(cException.eType.NullPointer)

        With stream
            .ReadStart()

            Dim vVersion As Integer
            ' The version is read before anything else because it decides which fields follow.
            Call .Read("s_ClassVersion", vVersion)

            If vVersion <= 0 OrElse vVersion > s_ClassVersion Then
                Throw New cException(cException.eType.InvalidVersion)
            ElseIf vVersion <= 2 Then
                ' Version 1 data carries no dimension block, so after such a read the dimension
                ' fields keep the values they held before ReadSelf ran.
                If vVersion >= 2 Then
                    .Read("WidthBot", m_WidthBot)
                    .Read("WidthMid", m_WidthMid)
                    .Read("XSWidthBot1", m_XSWidthBot1)
                    .Read("XSDepthBot1", m_XSDepthBot1)
                    .Read("XSWidthBot2", m_XSWidthBot2)
                    .Read("XSDepthBot2", m_XSDepthBot2)
                    .Read("XSWidthMid1", m_XSWidthMid1)
                    .Read("XSDepthMid1", m_XSDepthMid1)
                    .Read("XSWidthMid2", m_XSWidthMid2)
                    .Read("XSDepthMid2", m_XSDepthMid2)
                    .Read("XSWidthTop1", m_XSWidthTop1)
                    .Read("XSDepthTop1", m_XSDepthTop1)
                    .Read("XSWidthTop2", m_XSWidthTop2)
                    .Read("XSDepthTop2", m_XSDepthTop2)
                    .Read("BeamBotHeight", m_BeamBotHeight)
                    .Read("BeamBotWidth", m_BeamBotWidth)
                    .Read("BeamBotDepth", m_BeamBotDepth)
                End If
                ' The base data comes after this class's dimensions, mirroring WriteSelf; reading
                ' it earlier would take the wrong fields.
                MyBase.ReadSelf(stream)
            Else
                Throw New cException(cException.eType.InvalidVersion)
            End If

            ' Closes the block opened by ReadStart; it is reached only when no version check
            ' threw.
            .ReadEnd()

        End With

    End Sub

    ''' <summary>
    ''' Writes start, the version, the 17 dimension values, the base data, and end, in that order.
    ''' ReadSelf expects the same order.
    ''' </summary>
    Protected Overrides Sub WriteSelf(ByVal stream As IStreamWrite)

        If stream Is Nothing Then Throw New cException(cException.eType.NullPointer)

        With stream
            ' GetType is not virtual and returns the runtime type even through MyBase, so the
            ' block is labelled with the actual class name.
            .WriteStart(MyBase.GetType.ToString())
            .Write("s_ClassVersion", s_ClassVersion)
            ' These names must match the names ReadSelf passes to Read.
            .Write("WidthBot", m_WidthBot)
            .Write("WidthMid", m_WidthMid)
            .Write("XSWidthBot1", m_XSWidthBot1)
            .Write("XSDepthBot1", m_XSDepthBot1)
            .Write("XSWidthBot2", m_XSWidthBot2)
            .Write("XSDepthBot2", m_XSDepthBot2)
            .Write("XSWidthMid1", m_XSWidthMid1)
            .Write("XSDepthMid1", m_XSDepthMid1)
            .Write("XSWidthMid2", m_XSWidthMid2)
            .Write("XSDepthMid2", m_XSDepthMid2)
            .Write("XSWidthTop1", m_XSWidthTop1)
            .Write("XSDepthTop1", m_XSDepthTop1)
            .Write("XSWidthTop2", m_XSWidthTop2)
            .Write("XSDepthTop2", m_XSDepthTop2)
            .Write("BeamBotHeight", m_BeamBotHeight)
            .Write("BeamBotWidth", m_BeamBotWidth)
            .Write("BeamBotDepth", m_BeamBotDepth)

            ' The base writes its own data inside this block, after the dimensions.
            MyBase.WriteSelf(stream)
            .WriteEnd()
        End With

    End Sub


#End Region

#Region " Geometric Mesh "

    ''' <summary>
    ''' Builds the display solids one member at a time about a local origin. Each member is extruded
    ''' along local z, tilted about Y and moved into place, then the whole set is coloured, turned
    ''' by m_AngZ and moved to the pylon origin. The method writes "Pylon" into the shared MeshPrefs
    ''' of the settings passed in.
    ''' </summary>
    Public Overrides Function GetGeometicMesh(ByVal inDS As cDisplaySettings) As cGMEntities
        inDS.MeshPrefs.ParentType = "Pylon"

        Dim mEnts As New cGMEntities
        ' Tip height above the base, HB + HA; the top shaft runs up to it.
        Dim zMax As Double = m_HeightHB + m_HeightHA

        ' Xs Beam and Legs
        Dim xsPts(0) As sPoint3D

        xsPts = GetPointsForXSSection(m_XSDepthBot1, m_XSWidthBot1)
        ' The horizontal offset of a lower leg over H1 is used directly as the rotation angle in
        ' radians, after taking half the bottom depth off the spacing change. Metric defaults (W1
        ' = W2 = 20, D1 = 2, H1 = 20) give ((20 - 20 - 1) * 0.5) / 20 = -0.025. An H1 of zero
        ' divides by zero and gives an infinite or NaN angle.
        Dim xAngRotLeg As Double = ((m_WidthMid - m_WidthBot - m_XSDepthBot1 * 0.5) * 0.5) / m_HeightH1
        ' Dividing by the cosine stretches the vertical height to the length along the tilted leg,
        ' and 1.02 adds 2% more. For -0.025 the factor is about 1.0203.
        Dim dLenSclFac As Double = 1.02 / System.Math.Cos(xAngRotLeg)
        Dim xTanMid = System.Math.Tan(xAngRotLeg)
        ' The full change in leg spacing per unit height, used later for the bottom beam length;
        ' it is zero when W1 equals W2.
        Dim SlopeBotLeg As Double = (m_WidthMid - m_WidthBot) / m_HeightH1

        ' The extrusion length is the stretched height plus a quarter of D1, about 20 * 1.0203 +
        ' 0.5 = 20.91 with the defaults. The later move down by that quarter depth sinks the foot
        ' below z = 0.
        Dim vSect = New sPolygonXS(xsPts, New sPoint3D(0, 0, 0), New sPoint3D(0, 0, 0), New sPoint3D(0, 0, (m_HeightH1 * dLenSclFac) + (m_XSDepthBot1 * 0.25)))
        ' Stations 0 and 1 carry a scale of 1 at the start and the ratio of the *2 to the *1 depth
        ' and width at the end, so the solid tapers between the two section sizes.
        Dim xParLeft As New sExtrudeParams(2, New Double() {0, 1}, _
                                           New Double() {1, m_XSDepthBot2 / m_XSDepthBot1}, _
                                           New Double() {1, m_XSWidthBot2 / m_XSWidthBot1}, True)

        ' Left leg
        Dim mEntsLft As cGMEntities = vSect.GetGlobalMesh(inDS.MeshPrefs, xParLeft)
        ' The leg is rotated about its own foot while still at the origin. The move then places
        ' the foot at x = -W2/2 and lowers it by a quarter of D1.
        mEntsLft.Transform(sMatrix.RotationY(xAngRotLeg))
        mEntsLft.Move(-m_WidthBot / 2, 0, -(m_XSDepthBot1 * 0.25))
        mEnts.Add(mEntsLft)

        ' Right Leg
        vSect = New sPolygonXS(xsPts, New sPoint3D(0, 0, 0), New sPoint3D(0, 0, 0), New sPoint3D(0, 0, (m_HeightH1 * dLenSclFac) + (m_XSDepthBot1 * 0.25)))
        ' The right leg rebuilds the same section and taper, then mirrors the left one with the
        ' opposite angle and a positive x offset.
        xParLeft = New sExtrudeParams(2, New Double() {0, 1}, _
                                      New Double() {1, m_XSDepthBot2 / m_XSDepthBot1}, _
                                      New Double() {1, m_XSWidthBot2 / m_XSWidthBot1}, True)

        mEntsLft = vSect.GetGlobalMesh(inDS.MeshPrefs, xParLeft)
        mEntsLft.Transform(sMatrix.RotationY(-xAngRotLeg))
        mEntsLft.Move(m_WidthBot / 2, 0, -(m_XSDepthBot1 * 0.25))
        mEnts.Add(mEntsLft)

        '''''''''''''''''''''''''''''''''''''''
        ' Middle legs that slope in
        Dim v1 As Double = m_HeightH2 - m_HeightH1  ' The length of the leg section
        ' The middle legs use the Mid section pair, tapering from *1 at H1 to *2 at H2.
        xsPts = GetPointsForXSSection(m_XSDepthMid1, m_XSWidthMid1)
        ' The offset aims each middle leg inward from x = ±W1/2 to about a quarter of the upper
        ' shaft depth D1 from the centre line, so the left leg's angle is negative. Defaults give
        ' (0.5 * 2 - 20) * 0.5 / 30 = -0.3167, a factor of 1.02 / cos(-0.3167) ≈ 1.0734 and a
        ' length near 32.2. Equal H1 and H2 make v1 zero and the angle infinite or NaN.
        xAngRotLeg = (0.5 * m_XSDepthTop1 - m_WidthMid) * 0.5 / (v1)
        dLenSclFac = 1.02 / System.Math.Cos(xAngRotLeg)
        xTanMid = System.Math.Tan(xAngRotLeg)

        ' Unlike the lower legs, no extra quarter depth is added to the length.
        vSect = New sPolygonXS(xsPts, New sPoint3D(0, 0, 0), New sPoint3D(0, 0, 0), New sPoint3D(0, 0, v1 * dLenSclFac))
        xParLeft = New sExtrudeParams(2, New Double() {0, 1}, _
                                           New Double() {1, m_XSDepthMid2 / m_XSDepthMid1}, _
                                           New Double() {1, m_XSWidthMid2 / m_XSWidthMid1}, True)

        ' Mid Leg Left
        mEntsLft = vSect.GetGlobalMesh(inDS.MeshPrefs, xParLeft)
        mEntsLft.Transform(sMatrix.RotationY(xAngRotLeg))
        ' Each middle leg starts 0.15 of its top depth D2 below H1, inside the top of the lower
        ' leg.
        mEntsLft.Move(-m_WidthMid / 2, 0, (m_HeightH1 - (0.15 * m_XSDepthMid2)))
        mEnts.Add(mEntsLft)

        ' Right Leg
        vSect = New sPolygonXS(xsPts, New sPoint3D(0, 0, 0), New sPoint3D(0, 0, 0), New sPoint3D(0, 0, v1 * dLenSclFac))
        xParLeft = New sExtrudeParams(2, New Double() {0, 1}, _
                                           New Double() {1, m_XSDepthMid2 / m_XSDepthMid1}, _
                                           New Double() {1, m_XSWidthMid2 / m_XSWidthMid1}, True)

        mEntsLft = vSect.GetGlobalMesh(inDS.MeshPrefs, xParLeft)
        ' Same angle with the sign flipped and the base on the +W1/2 side.
        mEntsLft.Transform(sMatrix.RotationY(-xAngRotLeg))
        mEntsLft.Move(m_WidthMid / 2, 0, (m_HeightH1 - (0.15 * m_XSDepthMid2)))
        mEnts.Add(mEntsLft)

        '''''''''''''''''''''''''''''''''''''''
        ' Virtical legs that are single 
        Dim v2 As Double = zMax - m_HeightH2  ' The length of the top leg section

        ' The top shaft uses the Top section pair and stays on the centre line without any
        ' rotation.
        xsPts = GetPointsForXSSection(m_XSDepthTop1, m_XSWidthTop1)

        ' The shaft runs from H2 to the tip, so its length is HB + HA - H2. A tip below H2 gives a
        ' negative length.
        vSect = New sPolygonXS(xsPts, New sPoint3D(0, 0, 0), New sPoint3D(0, 0, 0), New sPoint3D(0, 0, v2))
        xParLeft = New sExtrudeParams(2, New Double() {0, 1}, _
                                           New Double() {1, m_XSDepthTop2 / m_XSDepthTop1}, _
                                           New Double() {1, m_XSWidthTop2 / m_XSWidthTop1}, True)

        ' Top vertical center leg.
        Dim mEnt3 As cGMEntities = vSect.GetGlobalMesh(inDS.MeshPrefs, xParLeft)
        ' Only a lift to H2 is needed because the shaft sits on the local origin axis.
        mEnt3.Move(0, 0, m_HeightH2)
        mEnts.Add(mEnt3)

        '''''''''''''''''''''''''''''''''''''''
        ' Bottom beam                       
        ' Length of the beam
        Dim dLenBmBot As Double = m_WidthBot + (SlopeBotLeg * m_BeamBotHeight)

        ' For the Bottom Beam
        xsPts = GetPointsForXSSection(m_BeamBotDepth, m_BeamBotWidth)

        ' The beam spans the leg spacing at H3: W2 plus the spacing change per unit height times
        ' H3. With W2 = 20, W1 = 30, H1 = 20 and H3 = 10 the slope is 0.5 and the beam is 20 + 0.5
        ' * 10 = 25 long. GetFrameObjects puts the analysis beam ends at ±12.5 by the same
        ' formula.
        Dim vSectBeam As New sPolygonXS(xsPts, New sPoint3D(0, 0, 0), New sPoint3D(0, 0, 0), _
                                        New sPoint3D(0, 0, dLenBmBot))


        ' The beam is built without the taper parameters used for the legs, and one section size
        ' is given for it.
        Dim mEntsBotBeam As cGMEntities = vSectBeam.GetLocalMesh(inDS.MeshPrefs)
        ' The quarter turn about Y lays the extrusion axis horizontal; the move then shifts the
        ' beam by half its length along x and lifts it to H3.
        mEntsBotBeam.Transform(sMatrix.RotationY(-System.Math.PI / 2))

        mEntsBotBeam.Move(-dLenBmBot / 2, 0, m_BeamBotHeight)
        ' The beam is coloured with the Beam display tag before it joins the rest of the pylon.
        mEntsBotBeam.AssignColor(xApp.DisplaySettings.GetColorForObjectTag(Me, BridgeObjectDisplayTags.Beam))
        mEnts.Add(mEntsBotBeam)

        ' Color
        mEnts.AssignColor(xApp.DisplaySettings.GetColorForObjectTag(Me, BridgeObjectDisplayTags.Pylon))

        ' Place at location
        mEnts.Transform(sMatrix.RotationZ(xApp.DegToRad(m_AngZ)))
        ' Every piece was built about the local origin, so the m_AngZ turn about Z must come
        ' before this move. In the reverse order the pylon would swing around the global origin
        ' instead of its own base.
        mEnts.Move(m_X0, m_Y0, m_Z0)

        Return mEnts
    End Function

    ''' <summary>
    ''' Extends the bounds with the two ends of a diagonal from one knee-width corner at the base to
    ''' the opposite corner at tip height. After the same turn and move as the mesh, those two
    ''' points span the W1 by total-height box. Section sizes are not added.
    ''' </summary>
    Public Overrides Sub UpdateBounds(ByRef inB As sBounds3D)
        Dim mLine As New sLine3D(New sPoint3D(-m_WidthMid / 2, 0, 0), _
                                 New sPoint3D(m_WidthMid / 2, 0, m_HeightHB + m_HeightHA))
        mLine.Transform(sMatrix.RotationZ(xApp.DegToRad(m_AngZ)))
        mLine.Move(m_X0, m_Y0, m_Z0)

        ' Only the two endpoints update the bounds; the line between them is not sampled.
        mLine.Pt1.UpdateBounds(inB)
        mLine.Pt2.UpdateBounds(inB)
    End Sub

    ''' <summary>
    ''' Returns the vertical axis from the base to the tip in model coordinates.
    ''' </summary>
    Public Function GetMidCline() As sLine3D
        Dim zMax As Double = m_HeightHB + m_HeightHA
        Dim oLine As New sLine3D(0, 0, 0, 0, 0, zMax)
        ' A line along the local z axis through the origin is not changed by a turn about Z, so
        ' only the move affects the result.
        oLine.Transform(sMatrix.RotationZ(xApp.DegToRad(m_AngZ)))
        oLine.Move(m_X0, m_Y0, m_Z0)
        Return oLine
    End Function


#End Region

#Region "SAP Interface"

    ''' <summary>
    ''' Builds six analysis frames: two lower legs, two middle legs, the upper shaft and the cross
    ''' beam. They are joined through a shared list of eight nodes laid out at x = 0 across y. Each
    ''' frame gets start and end sections from the *1 and *2 sizes, a frame property from inMod for
    ''' pylon material, and the stage group name.
    ''' </summary>
    Public Overrides Function GetFrameObjects(ByVal inOpts As sSAPMeshOptions, _
                                              ByVal inMod As cSapModel) As cSAPFrames

        Dim mEnts As New cSAPFrames
        ' Every frame is added to the group named by the current stage group.
        Dim vGrpName As String = m_StageGroup.Name
        Dim vPts As New List(Of cSAPPoint)

        ' Node indices: 0 and 1 are the leg feet at ±W2/2, 2 and 3 are the knees at ±W1/2 on H1, 4
        ' is the apex at H2 on the axis, and 5 is the tip at HB + HA.
        vPts.Add(New cSAPPoint(0, -m_WidthBot / 2, 0))
        vPts.Add(New cSAPPoint(0, +m_WidthBot / 2, 0))
        vPts.Add(New cSAPPoint(0, -m_WidthMid / 2, m_HeightH1))
        vPts.Add(New cSAPPoint(0, +m_WidthMid / 2, m_HeightH1))
        vPts.Add(New cSAPPoint(0, 0, m_HeightH2))
        vPts.Add(New cSAPPoint(0, 0, m_HeightHA + m_HeightHB))
        ' Points 6 and 7 are the cross beam ends on the lower legs at the beam height H3, as
        ' in the mesh.
        vPts.Add(New cSAPPoint(0, -(m_WidthBot + (m_WidthMid - m_WidthBot) / m_HeightH1 * m_BeamBotHeight) / 2, m_BeamBotHeight))
        vPts.Add(New cSAPPoint(0, +(m_WidthBot + (m_WidthMid - m_WidthBot) / m_HeightH1 * m_BeamBotHeight) / 2, m_BeamBotHeight))
        ' vNum and vNum2 are the left knee (2) and the apex (4); the right-side frames use the
        ' literal indices 3 and 4 for the matching nodes.
        Dim vBmBotPt1 As Integer = 6
        Dim vBmBotPt2 As Integer = 7
        Dim vNum As Integer = 2
        Dim vNum2 As Integer = 4
        ' Does this node need a translation included?
        For i As Integer = 0 To vPts.Count - 1
            ' Nodes are only translated to the pylon origin. Frames that meet at a joint use the
            ' same list entry, so their ends coincide.
            vPts(i).Move(m_X0, m_Y0, m_Z0)
        Next

        Dim vFrm As cSAPFrame

        ' Left main leg
        vFrm = New cSAPFrame
        ' Left lower leg from foot 0 to knee 2, tapering from the Bot1 size to the Bot2 size.
        With vFrm
            .Pt1 = vPts(0)
            .Pt2 = vPts(vNum)

            .StartXs = GetSAPLineSection("Left Leg", m_XSDepthBot1, m_XSWidthBot1)
            .EndXs = GetSAPLineSection("Left Leg", m_XSDepthBot2, m_XSWidthBot2)

            .FrameProp = inMod.GetFrameProperty(eStandardMatUsage.Pylon, .StartXs, .EndXs)
            .AddGroup(vGrpName)
        End With
        mEnts.Add(vFrm)

        vFrm = New cSAPFrame
        ' Left middle leg from knee 2 to apex 4 with the Mid pair.
        With vFrm
            .Pt1 = vPts(vNum)
            .Pt2 = vPts(vNum2)

            .StartXs = GetSAPLineSection("Left Leg", m_XSDepthMid1, m_XSWidthMid1)
            .EndXs = GetSAPLineSection("Left Leg", m_XSDepthMid2, m_XSWidthMid2)

            .FrameProp = inMod.GetFrameProperty(eStandardMatUsage.Pylon, .StartXs, .EndXs)
            .AddGroup(vGrpName)
        End With
        mEnts.Add(vFrm)

        ' Right main leg
        vFrm = New cSAPFrame
        ' Right lower leg from foot 1 to knee 3; the section names differ from the left side only
        ' in the "Right Leg" label.
        With vFrm
            .Pt1 = vPts(1)
            .Pt2 = vPts(3)

            .StartXs = GetSAPLineSection("Right Leg", m_XSDepthBot1, m_XSWidthBot1)
            .EndXs = GetSAPLineSection("Right Leg", m_XSDepthBot2, m_XSWidthBot2)

            .FrameProp = inMod.GetFrameProperty(eStandardMatUsage.Pylon, .StartXs, .EndXs)
            .AddGroup(vGrpName)
        End With
        mEnts.Add(vFrm)

        vFrm = New cSAPFrame
        With vFrm
            .Pt1 = vPts(3)
            .Pt2 = vPts(4)

            .StartXs = GetSAPLineSection("Right Leg", m_XSDepthMid1, m_XSWidthMid1)

            .EndXs = GetSAPLineSection("Right Leg", m_XSDepthMid2, m_XSWidthMid2)

            .FrameProp = inMod.GetFrameProperty(eStandardMatUsage.Pylon, .StartXs, .EndXs)
            .AddGroup(vGrpName)
        End With
        mEnts.Add(vFrm)

        ' Upper pier section
        vFrm = New cSAPFrame
        ' Upper shaft from apex 4 to tip 5 with the Top pair.
        With vFrm
            .Pt1 = vPts(vNum2)
            .Pt2 = vPts(5)

            .StartXs = GetSAPLineSection("Upper Pylon", m_XSDepthTop1, m_XSWidthTop1)

            .EndXs = GetSAPLineSection("Upper Pylon", m_XSDepthTop2, m_XSWidthTop2)

            .FrameProp = inMod.GetFrameProperty(eStandardMatUsage.Pylon, .StartXs, .EndXs)
            .AddGroup(vGrpName)
        End With
        mEnts.Add(vFrm)

        ' The horizontal beam between the two main legs
        vFrm = New cSAPFrame
        With vFrm
            .Pt1 = vPts(vBmBotPt1)
            .Pt2 = vPts(vBmBotPt2)

            ' The beam uses one cFrameSection object for both ends, so it is prismatic, and its
            ' ends are nodes 6 and 7 on the lower legs at H3.
            .StartXs = New cFrameSection("Cross Beam", eStandardMatUsage.Pylon, m_BeamBotDepth, m_BeamBotWidth)
            .EndXs = .StartXs
            .FrameProp = inMod.GetFrameProperty(eStandardMatUsage.Pylon, .StartXs, .EndXs)
            .AddGroup(vGrpName)
        End With
        mEnts.Add(vFrm)


        Return mEnts
    End Function

    ''' <summary>
    ''' Collects foundation restraints at the two leg feet. An empty or missing Foundation list
    ''' gives an empty collection.
    ''' </summary>
    Public Overrides Function GetRestraints(ByVal inOpts As sSAPMeshOptions, ByVal inMod As cSapModel) As cSAPRestraints
        Dim mEnts As New cSAPRestraints
        ' Add footings
        If Not Foundation Is Nothing AndAlso Foundation.Count > 0 Then

            ' Each qualifying footing adds its own set, so two standard fixed footings contribute
            ' two sets at the same two points.
            For i As Integer = 0 To Foundation.Count - 1
                ' Only standard-flexibility footings that are also cFootingFixed take part; all
                ' others are skipped.
                If Foundation(i).FootingType = eFlexibility.Standard Then
                    Dim vFootFix As cFootingFixed = TryCast(Foundation(i), cFootingFixed)
                    If Not vFootFix Is Nothing Then
                        Dim vPts As New List(Of sPoint3D)
                        ' The feet here match nodes 0 and 1 of GetFrameObjects, the origin offset
                        ' by ±W2/2 along y.
                        vPts.Add(New sPoint3D(m_X0, m_Y0 - (m_WidthBot / 2), m_Z0))
                        vPts.Add(New sPoint3D(m_X0, m_Y0 + (m_WidthBot / 2), m_Z0))
                        ' The footing builds the restraints for the given points, and the results
                        ' are copied item by item into the combined collection.
                        Dim tEnts As cSAPRestraints = vFootFix.GetRestraints(inOpts, inMod, vPts)
                        ' the restraint will give a set of names that can be used to create something else.
                        For j As Integer = 0 To tEnts.Count - 1
                            mEnts.Add(tEnts.Item(j))
                        Next

                    End If
                End If
            Next
        End If
        Return mEnts
    End Function

#End Region

#Region "Property Tab Sheets"

    ''' <summary>
    ''' Each read builds a new list holding one tab wrapper around this pylon, and assignments are
    ''' ignored.
    ''' </summary>
    <Browsable(False)> _
    Public Overrides Property SubPropertyObjects() As System.Collections.Generic.List(Of cSubProperyObject)
        Get
            Dim list As New List(Of cSubProperyObject)
            list.Add(New cTabProperties(Me, "Properties"))
            Return list
        End Get
        Set(ByVal value As System.Collections.Generic.List(Of cSubProperyObject))

        End Set
    End Property

    Public Class PropertyNameSorter
        Inherits cPropertyNameSorterBase

        Public Sub New()
            SortOrder = New String() {}
        End Sub
    End Class

    ''' <summary>
    ''' Ties description text to this class through MyType; the nested tab's cDescription attributes
    ''' resolve to this class.
    ''' </summary>
    Public Class cDescriptionAttribute : Inherits cDescriptionAttributeBase
        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub
        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cPylonDiamondFrame)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Category attribute bound to this class; cTabProperties uses it for all of its category
    ''' strings.
    ''' </summary>
    Public Class cCategoryAttribute : Inherits cCategoryAttributeBase
        Public Sub New(ByVal CategoryData As String)
            MyBase.New(CategoryData)
        End Sub

        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cPylonDiamondFrame)
            End Get
        End Property

        ''' <summary>
        ''' Passes the category text and this class's full type name to cI18N.GT.
        ''' </summary>
        Public ReadOnly Property Description() As String
            Get
                Return cI18N.GT(Category, MyType.FullName)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The tab wrapper declares its own cDisplayNameAttribute, which takes precedence inside it, so
    ''' display names there are bound to cTabProperties rather than to this class.
    ''' </summary>
    Public Class cDisplayNameAttribute : Inherits cDisplayNameAttributeBase
        Public Sub New(ByVal DisplayText As String)
            MyBase.New(DisplayText)
        End Sub
        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cPylonDiamondFrame)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Binds user-table field settings to this class and passes the repeat-at-breaks flag on, False
    ''' by default.
    ''' </summary>
    Public Class cUserTableAttribute : Inherits cUserTableAttributeBase
        Public Sub New(ByVal DefaultUserFieldName As String, _
                       ByVal ShowField As Boolean, _
                       Optional ByVal RepeatFieldAtTableBreaks As Boolean = False)
            MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
        End Sub
        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cPylonDiamondFrame)
            End Get
        End Property
    End Class


    ''' <summary>
    ''' A property-grid face over a cPylonDiamondFrame: each property reads and writes the parent's
    ''' property of the same name, so the parent's setter rules still apply to every edit made in
    ''' the grid.
    ''' </summary>
    <TypeConverter(GetType(cTabProperties.PropertyNameSorter))> _
    Private Class cTabProperties : Inherits cSubProperyObject

        ''' <summary>
        ''' Each category string has a backslash and a number after the visible text; the numbers
        ''' run from 6 down to 1 in the order the groups appear here.
        ''' </summary>
        Protected Const CategoryGeneral As String = "General\6"
        Protected Const CategoryGeometry As String = "Geometry\5"
        Protected Const CategoryLowerLegs As String = "Lower Legs, X1\4"
        Protected Const CategoryMiddleLegs As String = "Middle Legs, X2\3"
        Protected Const CategoryUpperLeg As String = "Upper Leg, X3\2"
        Protected Const CategoryLowerBeam As String = "Lower Beam, X4\1"

        ''' <summary>
        ''' The pylon every property forwards to; it is set once by the constructor.
        ''' </summary>
        <Browsable(False)> _
        Public Property Parent() As cPylonDiamondFrame

        ''' <summary>
        ''' The parent must be set before UpdateBrowsableProperties runs, since the wrapped
        ''' properties read it.
        ''' </summary>
        Public Sub New(ByVal inObj As cPylonDiamondFrame, ByVal inCap As String)
            Parent = inObj
            Caption = inCap
            UpdateBrowsableProperties()
        End Sub


        ''' <summary>
        ''' Hidden from the grid, but still listed first in the sort order.
        ''' </summary>
        <Browsable(False)> _
        <[ReadOnly](False)> _
        <cCategory(CategoryGeneral)> _
        <cDisplayName("Color")> _
        <cDescription("Display Color.")> _
        Public Property DisplayColor() As Color
            Get
                Return Parent.DisplayColor
            End Get
            Set(ByVal value As Color)
                Parent.DisplayColor = value
            End Set
        End Property
        ''' <summary>
        ''' Returning False from a ShouldSerialize method makes the property grid treat the value as
        ''' unchanged from its default, so it is never shown in bold; the same holds for every such
        ''' method below.
        ''' </summary>
        Private Function ShouldSerializeDisplayColor() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Shown but read-only in the grid, so the pylon type cannot be changed from this tab.
        ''' </summary>
        <Browsable(True)> _
        <[ReadOnly](True)> _
        <cCategory(CategoryGeneral)> _
        <cDisplayName("Pylon Type")> _
        <cDescription("Type of the pylon.")> _
        <TypeConverter(GetType(cEnumTypeConverter))> _
        Public Property PylonType() As BridgePylonTypes
            Get
                Return Parent.PylonType
            End Get
            Set(ByVal value As BridgePylonTypes)
                Parent.PylonType = value
            End Set
        End Property

        Private Function ShouldSerializePylonType() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Forwards to the parent's hidden HeightAboveDeck, which passes straight to the base.
        ''' </summary>
        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cCategory(CategoryGeometry)> _
        <cDisplayName("Height Above Deck, Hp")> _
        <cDescription("Height of the pylon from the top of the deck to the tip.")> _
        <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property HeightAboveDeck() As Double
            Get
                Return Parent.HeightAboveDeck
            End Get
            Set(ByVal value As Double)
                Parent.HeightAboveDeck = value
            End Set
        End Property

        Private Function ShouldSerializeHeightAboveDeck() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' The grid calls this H2, but it edits BotHeight, which is m_HeightH1, and values above
        ''' the middle height are dropped.
        ''' </summary>
        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cCategory(CategoryGeometry)> _
        <cDisplayName("Lower Height, H2")> _
        <cDescription("Height of the lower portion of the pier.")> _
        <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property BotHeight() As Double
            Get
                Return Parent.BotHeight
            End Get
            Set(ByVal value As Double)
                Parent.BotHeight = value
            End Set
        End Property

        Private Function ShouldSerializeBotHeight() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' The grid calls this H1, but it edits MidtHeight, which is m_HeightH2, and values below
        ''' the lower height are dropped.
        ''' </summary>
        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cCategory(CategoryGeometry)> _
        <cDisplayName("Upper Height, H1")> _
        <cDescription("Height of the upper joint from the foundation top. Limited by H2.")> _
        <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property MidtHeight() As Double
            Get
                Return Parent.MidtHeight
            End Get
            Set(ByVal value As Double)
                Parent.MidtHeight = value
            End Set
        End Property

        Private Function ShouldSerializeMidtHeight() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Edits W2; the parent refuses any value that is not strictly below W1.
        ''' </summary>
        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cCategory(CategoryGeometry)> _
        <cDisplayName("Leg Spacing at Bottom, W2")> _
        <cDescription("Spacing of the legs at the bottom of the pylon (c/c). Limited by W1.")> _
        <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property WidthBot() As Double
            Get
                Return Parent.WidthBot
            End Get
            Set(ByVal value As Double)
                Parent.WidthBot = value
            End Set
        End Property

        Private Function ShouldSerializeWidthBot() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Edits W1; lowering it below W2 resets W2 to three quarters of the new W1.
        ''' </summary>
        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cCategory(CategoryGeometry)> _
        <cDisplayName("Leg Spacing at Mid, W1")> _
        <cDescription("Spacing of the legs at the widest portion (c/c). Limited by W2.")> _
        <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property WidthMid() As Double
            Get
                Return Parent.WidthMid
            End Get
            Set(ByVal value As Double)
                Parent.WidthMid = value
            End Set
        End Property

        Private Function ShouldSerializeWidthMid() As Boolean
            Return False
        End Function

        ' X1
        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cCategory(CategoryLowerLegs)> _
        <cDisplayName("Bot. Section Width, B1")> _
        <cDescription("Total section width along local axis-2, at the bottom of the leg.")> _
        <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property XSWidthBot1() As Double
            Get
                Return Parent.XSWidthBot1
            End Get
            Set(ByVal value As Double)
                ' This and the following section sizes pass straight to the parent, which stores
                ' them without checks.
                Parent.XSWidthBot1 = value
            End Set
        End Property

        Private Function ShouldSerializeXSWidthBot1() As Boolean
            Return False
        End Function

        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cCategory(CategoryLowerLegs)> _
        <cDisplayName("Bot. Section Depth, D1")> _
        <cDescription("Total section depth along local axis-3, at the bottom of the leg.")> _
        <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property XSDepthBot1() As Double
            Get
                Return Parent.XSDepthBot1
            End Get
            Set(ByVal value As Double)
                Parent.XSDepthBot1 = value
            End Set
        End Property

        Private Function ShouldSerializeXSDepthBot1() As Boolean
            Return False
        End Function

        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cCategory(CategoryLowerLegs)> _
        <cDisplayName("Top Section Width, B2")> _
        <cDescription("Total section width along local axis-2, at the top of the leg.")> _
        <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property XSWidthBot2() As Double
            Get
                Return Parent.XSWidthBot2
            End Get
            Set(ByVal value As Double)
                Parent.XSWidthBot2 = value
            End Set
        End Property

        Private Function ShouldSerializeXSWidthBot2() As Boolean
            Return False
        End Function

        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cCategory(CategoryLowerLegs)> _
        <cDisplayName("Top Section Depth, D2")> _
        <cDescription("Total section depth along local axis-3, at the top of the leg.")> _
        <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property XSDepthBot2() As Double
            Get
                Return Parent.XSDepthBot2
            End Get
            Set(ByVal value As Double)
                Parent.XSDepthBot2 = value
            End Set
        End Property

        Private Function ShouldSerializeXSDepthBot2() As Boolean
            Return False
        End Function

        ' X2
        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cCategory(CategoryMiddleLegs)> _
        <cDisplayName("Bot. Section Width, B1")> _
        <cDescription("Total section width along local axis-2, at the bottom of the leg.")> _
        <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property XSWidthMid1() As Double
            Get
                Return Parent.XSWidthMid1
            End Get
            Set(ByVal value As Double)
                Parent.XSWidthMid1 = value
            End Set
        End Property

        Private Function ShouldSerializeXSWidthMid1() As Boolean
            Return False
        End Function

        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cCategory(CategoryMiddleLegs)> _
        <cDisplayName("Bot. Section Depth, D1")> _
        <cDescription("Total section depth along local axis-3, at the bottom of the leg.")> _
        <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property XSDepthMid1() As Double
            Get
                Return Parent.XSDepthMid1
            End Get
            Set(ByVal value As Double)
                Parent.XSDepthMid1 = value
            End Set
        End Property

        Private Function ShouldSerializeXSDepthMid1() As Boolean
            Return False
        End Function

        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cCategory(CategoryMiddleLegs)> _
        <cDisplayName("Top Section Width, B2")> _
        <cDescription("Total section width along local axis-2, at the top of the leg.")> _
        <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property XSWidthMid2() As Double
            Get
                Return Parent.XSWidthMid2
            End Get
            Set(ByVal value As Double)
                Parent.XSWidthMid2 = value
            End Set
        End Property

        Private Function ShouldSerializeXSWidthMid2() As Boolean
            Return False
        End Function

        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cCategory(CategoryMiddleLegs)> _
        <cDisplayName("Top Section Depth, D2")> _
        <cDescription("Total section depth along local axis-3, at the top of the leg.")> _
        <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property XSDepthMid2() As Double
            Get
                Return Parent.XSDepthMid2
            End Get
            Set(ByVal value As Double)
                Parent.XSDepthMid2 = value
            End Set
        End Property

        Private Function ShouldSerializeXSDepthMid2() As Boolean
            Return False
        End Function

        ' X3
        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cCategory(CategoryUpperLeg)> _
        <cDisplayName("Bot. Section Width, B1")> _
        <cDescription("Total section width along local axis-2, at the bottom of the leg.")> _
        <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property XSWidthTop1() As Double
            Get
                Return Parent.XSWidthTop1
            End Get
            Set(ByVal value As Double)
                Parent.XSWidthTop1 = value
            End Set
        End Property

        Private Function ShouldSerializeXSWidthTop1() As Boolean
            Return False
        End Function

        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cCategory(CategoryUpperLeg)> _
        <cDisplayName("Bot. Section Depth, D1")> _
        <cDescription("Total section depth along local axis-3, at the bottom of the leg.")> _
        <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property XSDepthTop1() As Double
            Get
                Return Parent.XSDepthTop1
            End Get
            Set(ByVal value As Double)
                Parent.XSDepthTop1 = value
            End Set
        End Property

        Private Function ShouldSerializeXSDepthTop1() As Boolean
            Return False
        End Function

        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cCategory(CategoryUpperLeg)> _
        <cDisplayName("Top Section Width, B2")> _
        <cDescription("Total section width along local axis-2, at the top of the leg.")> _
        <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property XSWidthTop2() As Double
            Get
                Return Parent.XSWidthTop2
            End Get
            Set(ByVal value As Double)
                Parent.XSWidthTop2 = value
            End Set
        End Property

        Private Function ShouldSerializeXSWidthTop2() As Boolean
            Return False
        End Function

        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cCategory(CategoryUpperLeg)> _
        <cDisplayName("Top Section Depth, D2")> _
        <cDescription("Total section depth along local axis-3, at the top of the leg.")> _
        <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property XSDepthTop2() As Double
            Get
                Return Parent.XSDepthTop2
            End Get
            Set(ByVal value As Double)
                Parent.XSDepthTop2 = value
            End Set
        End Property

        Private Function ShouldSerializeXSDepthTop2() As Boolean
            Return False
        End Function

        ' X4
        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cCategory(CategoryLowerBeam)> _
        <cDisplayName("Beam Height, H3")> _
        <cDescription("Height of the beam center line from the top of the foundation.")> _
        <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property BeamBotHeight() As Double
            Get
                ' Edits H3, which moves the cross beam and changes its length in both the mesh and
                ' the analysis model.
                Return Parent.BeamBotHeight
            End Get
            Set(ByVal value As Double)
                Parent.BeamBotHeight = value
            End Set
        End Property

        Private Function ShouldSerializeBeamBotHeight() As Boolean
            Return False
        End Function

        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cCategory(CategoryLowerBeam)> _
        <cDisplayName("Section Width, B")> _
        <cDescription("Total section width along local axis-3.")> _
        <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property BeamBotWidth() As Double
            Get
                Return Parent.BeamBotWidth
            End Get
            Set(ByVal value As Double)
                Parent.BeamBotWidth = value
            End Set
        End Property

        Private Function ShouldSerializeBeamBotWidth() As Boolean
            Return False
        End Function

        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cCategory(CategoryLowerBeam)> _
        <cDisplayName("Section Depth, D")> _
        <cDescription("Total section depth along local axis-1 of the pylon.")> _
        <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property BeamBotDepth() As Double
            Get
                Return Parent.BeamBotDepth
            End Get
            Set(ByVal value As Double)
                Parent.BeamBotDepth = value
            End Set
        End Property

        Private Function ShouldSerializeBeamBotDepth() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Adds nothing beyond the base behaviour; the constructor calls it once after the parent
        ''' is set.
        ''' </summary>
        Friend Overrides Sub UpdateBrowsableProperties()
            MyBase.UpdateBrowsableProperties()
        End Sub

        ''' <summary>
        ''' Shadows the outer display-name attribute inside this class, so labels resolve against
        ''' cTabProperties.
        ''' </summary>
        Public Class cDisplayNameAttribute : Inherits cDisplayNameAttributeBase
            Public Sub New(ByVal DisplayText As String)
                MyBase.New(DisplayText)
            End Sub
            Protected Overrides ReadOnly Property MyType() As System.Type
                Get
                    Return GetType(cTabProperties)
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Fixes the order in which the tab's properties appear in the grid.
        ''' </summary>
        Public Class PropertyNameSorter
            Inherits cPropertyNameSorterBase

            Public Sub New()
                ' Names come from lambdas through GetPropertyName, so renaming a property keeps
                ' the list in step. MidtHeight is listed before BotHeight and WidthMid before
                ' WidthBot, followed by the lower, middle and upper leg sections and then the
                ' beam.
                SortOrder = New String() {GetPropertyName(Of cTabProperties, Color)(Function(obj) obj.DisplayColor), GetPropertyName(Of cTabProperties, BridgePylonTypes)(Function(obj) obj.PylonType), GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.HeightAboveDeck), GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.MidtHeight), GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.BotHeight), GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.WidthMid), GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.WidthBot), GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.XSWidthBot1), GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.XSDepthBot1), GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.XSWidthBot2), GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.XSDepthBot2), GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.XSWidthMid1), GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.XSDepthMid1), GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.XSWidthMid2), GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.XSDepthMid2), GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.XSWidthTop1), GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.XSDepthTop1), GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.XSWidthTop2), GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.XSDepthTop2), GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.BeamBotHeight), GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.BeamBotWidth), GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.BeamBotDepth)}
            End Sub
        End Class

    End Class
#End Region

End Class
