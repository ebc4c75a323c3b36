' Models an A-frame pylon: two legs run from feet spaced W1 apart up to a single node at height
' H1, a shaft continues to the full height HA + HB, and a horizontal tie beam joins the two legs.
' The constructors and InitializeMeFrom fill the twelve dimension fields, either copied from
' another A-frame or set to unit-scaled defaults. WriteSelf and ReadSelf stream a version number,
' then those dimensions, then the base-class data, and both must keep that order. GetGeometicMesh,
' UpdateBounds and the centreline functions build local geometry, rotate it about Z by m_AngZ and
' move it to (m_X0, m_Y0, m_Z0). GetFrameObjects builds four analysis frames, and a private tab
' class exposes every dimension to a property grid by reading and writing the parent object.
Option Strict On
Option Explicit On

Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Gr3D
Imports ZENLELIX.NAUtil.Common
Imports System.ComponentModel

''' <summary>
''' Class for a Pylon of type "A-Frame"
''' </summary>
<cClassID("97b2129d-b096-4e60-8011-2fb4f24a1420"), TypeConverter(GetType(cPylonAFrame.PropertyNameSorter))> _
Public Class cPylonAFrame
    Inherits cPylon

    ''' <summary>
    ''' WriteSelf writes this value first. ReadSelf rejects any larger number, and its only
    ''' accepting branch covers versions up to 2, so raising this constant without adding a read
    ''' branch makes files of the new version unreadable. Version 1 streams skip the dimension
    ''' block, and those fields keep whatever values they held before the read.
    ''' </summary>
    Private Const s_ClassVersion As Integer = 2 'version for formatting purposes

    ''' <summary>
    ''' These dimensions are in the database length unit. A new field must be added to the long
    ''' constructor, InitializeMeFrom and InitializeDefaultValues, or clones and new objects
    ''' will lose it. WriteSelf and ReadSelf of this class stream the version, these dimensions
    ''' and the base data, so a new field must be added there too.
    ''' </summary>
    Private m_WidthBot As Double
    ''' <summary>
    ''' Lower-leg section at the foot (Bot) and at the top of the leg (Top). GetFrameObjects uses
    ''' them as the start and end sections of both legs, and the mesh uses the Top/Bot ratios as
    ''' taper factors.
    ''' </summary>
    Private m_XSWidthBot As Double
    Private m_XSDepthBot As Double
    Private m_XSWidthTop As Double
    Private m_XSDepthTop As Double
    ''' <summary>
    ''' Upper-shaft section at its bottom and its top. These are used the same way as the lower-leg
    ''' pairs, for the "-Upper" frame and for the shaft mesh.
    ''' </summary>
    Private m_XSWidthBotUpper As Double
    Private m_XSDepthBotUpper As Double
    Private m_XSWidthTopUpper As Double
    Private m_XSDepthTopUpper As Double
    ''' <summary>
    ''' BeamBotHeight is the height of the tie beam above the pylon base. Width and depth form its
    ''' constant cross-section.
    ''' </summary>
    Private m_BeamBotHeight As Double
    Private m_BeamBotWidth As Double
    Private m_BeamBotDepth As Double

    ''' <summary>
    ''' Delegates with True, so a default-constructed pylon always runs MyBase.Initialize.
    ''' </summary>
    Public Sub New()
        Me.New(True)
    End Sub

    ''' <summary>
    ''' The base constructor gets False, so initialization runs only here and only when asked. With
    ''' False, the dimension fields keep their Double default of zero until a caller fills them.
    ''' </summary>
    Public Sub New(ByVal DoInitialize As Boolean)
        MyBase.New(False)
        If DoInitialize = True Then
            MyBase.Initialize()
        End If
    End Sub

    ''' <summary>
    ''' Copy constructor used by Clone. InitializeMeFrom copies every dimension when given an
    ''' A-frame, and falls back to defaults for Nothing.
    ''' </summary>
    Public Sub New(ByVal value As cPylonAFrame)
        MyBase.New(False)
        InitializeMeFrom(value)
    End Sub

    ''' <summary>
    ''' Me.New() runs the full default initialization first, and the assignments below then
    ''' overwrite it. A value passed here always wins over the unit-based defaults.
    ''' </summary>
    Sub New(inName As String, inHeightAbove As Double, inHeightBelow As Double, inMidHeight As Double, _
            inWidthBot As Double, _
            inXSWidthBot As Double, _
            inXSDepthBot As Double, _
            inXSWidthTop As Double, _
            inXSDepthTop As Double, _
            inXSWidthBotUp As Double, _
            inXSDepthBotUp As Double, _
            inXSWidthTopUp As Double, _
            inXSDepthTopUp As Double, _
            inBeamBotHeight As Double, _
            inBeamBotWidth As Double, _
            inBeamBotDepth As Double)
        Me.New()

        Name = inName

        m_HeightHA = inHeightAbove
        m_HeightHB = inHeightBelow
        m_HeightH1 = inMidHeight

        m_WidthBot = inWidthBot

        m_XSWidthBot = inXSWidthBot
        m_XSDepthBot = inXSDepthBot
        m_XSWidthTop = inXSWidthTop
        m_XSDepthTop = inXSDepthTop
        m_XSWidthBotUpper = inXSWidthBotUp
        m_XSDepthBotUpper = inXSDepthBotUp
        m_XSWidthTopUpper = inXSWidthTopUp
        m_XSDepthTopUpper = inXSDepthTopUp
        m_BeamBotHeight = inBeamBotHeight
        m_BeamBotWidth = inBeamBotWidth
        m_BeamBotDepth = inBeamBotDepth

    End Sub

    ''' <summary>
    ''' Base data is copied first, then the A-frame dimensions. When the source is Nothing or
    ''' another pylon class, the TryCast yields Nothing and the defaults branch runs instead. On the
    ''' copy path m_AngZ, ImageName and m_PylonType are not touched here, so they stay as
    ''' MyBase.InitializeMeFrom left them.
    ''' </summary>
    Protected Overrides Sub InitializeMeFrom(ByVal inValue As ZenvoTia.cModelBase)

        MyBase.InitializeMeFrom(inValue)
        Dim bSetDefaults As Boolean = True

        If inValue IsNot Nothing Then
            Dim strongValue As cPylonAFrame = TryCast(inValue, cPylonAFrame)
            If Not strongValue Is Nothing Then
                bSetDefaults = False
                m_WidthBot = strongValue.m_WidthBot

                m_XSWidthBot = strongValue.m_XSWidthBot
                m_XSDepthBot = strongValue.m_XSDepthBot
                m_XSWidthTop = strongValue.m_XSWidthTop
                m_XSDepthTop = strongValue.m_XSDepthTop
                m_XSWidthBotUpper = strongValue.m_XSWidthBotUpper
                m_XSDepthBotUpper = strongValue.m_XSDepthBotUpper
                m_XSWidthTopUpper = strongValue.m_XSWidthTopUpper
                m_XSDepthTopUpper = strongValue.m_XSDepthTopUpper
                m_BeamBotHeight = strongValue.m_BeamBotHeight
                m_BeamBotWidth = strongValue.m_BeamBotWidth
                m_BeamBotDepth = strongValue.m_BeamBotDepth

            End If
        End If

        ' The defaults path also fixes the orientation at 90 degrees, which the mesh, bounds and
        ' centreline methods convert to radians for their Z rotation.
        If bSetDefaults = True Then
            InitializeDefaultValues()
            m_AngZ = 90.0R
            ImageName = "Pylon_A"
            m_PylonType = BridgePylonTypes.AFrame
        End If
    End Sub

    ''' <summary>
    ''' Initializes this object to some default values.
    ''' </summary>
    Private Sub InitializeDefaultValues()
        ' Scales one set of base numbers into the database length unit. With ft, ufact = 1/12, so
        ' H1 = W1 = 804/12 = 67, leg sections 5 × 7 and beam section 3.5 × 5. With cm, ufact =
        ' 100, so H1 = 2000 and leg sections 150 × 200. For any other unit the method returns with
        ' the fields untouched. HA and HB are never set here.
        Dim ufact As Double = 1.0R

        Select Case ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit
            Case eLengthUnitType.inch, eLengthUnitType.ft
                If ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = eLengthUnitType.ft Then
                    ufact = 1.0R / 12.0R
                Else
                    ufact = 1.0R
                End If

                m_HeightH1 = 804.0R * ufact
                m_WidthBot = 804.0R * ufact
                m_XSWidthBot = 60.0R * ufact
                m_XSDepthBot = 84.0R * ufact
                m_XSWidthTop = 60.0R * ufact
                m_XSDepthTop = 84.0R * ufact
                m_XSWidthBotUpper = 60.0R * ufact
                m_XSDepthBotUpper = 84.0R * ufact
                m_XSWidthTopUpper = 60.0R * ufact
                m_XSDepthTopUpper = 84.0R * ufact
                m_BeamBotHeight = 804.0R * ufact
                m_BeamBotWidth = 42.0R * ufact
                m_BeamBotDepth = 60.0R * ufact

            Case eLengthUnitType.mm, eLengthUnitType.cm, eLengthUnitType.m
                If ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = eLengthUnitType.m Then
                    ufact = 1.0R
                ElseIf ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = eLengthUnitType.cm Then
                    ufact = 100.0R
                Else
                    ufact = 1000.0R
                End If

                m_HeightH1 = 20.0R * ufact
                m_WidthBot = 20.0R * ufact
                m_XSWidthBot = 1.5R * ufact
                m_XSDepthBot = 2.0R * ufact
                m_XSWidthTop = 1.5R * ufact
                m_XSDepthTop = 2.0R * ufact
                m_XSWidthBotUpper = 1.5R * ufact
                m_XSDepthBotUpper = 2.0R * ufact
                m_XSWidthTopUpper = 1.5R * ufact
                m_XSDepthTopUpper = 2.0R * ufact
                m_BeamBotHeight = 20.0R * ufact
                m_BeamBotWidth = 1.0R * ufact
                m_BeamBotDepth = 1.5R * ufact

            Case Else
                Return
        End Select

    End Sub

    ''' <summary>
    ''' Returns a fully independent A-frame through the copy constructor, with dimensions copied
    ''' field by field.
    ''' </summary>
    Public Overrides Function Clone() As cModelBase
        Return New cPylonAFrame(Me)
    End Function

#Region "Properties"

    ''' <summary>
    ''' Backed by the base field m_HeightH1, the node height where the legs meet. It is hidden from
    ''' the grid because cTabProperties exposes it instead.
    ''' </summary>
    <Browsable(False)> _
    Public Property LowerHeight() As Double
        Get
            Return Me.m_HeightH1
        End Get
        Set(ByVal value As Double)
            Me.m_HeightH1 = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property WidthBot() As Double
        Get
            Return Me.m_WidthBot
        End Get
        Set(ByVal value As Double)
            ' The field is stored before the centrelines are queried, because GetRightLegCline and
            ' GetLeftLegCline read m_WidthBot. Foundation 0 is placed on the right-leg foot and
            ' Foundation 1 on the left-leg foot, and either step is skipped when that foundation
            ' is Nothing.
            Me.m_WidthBot = value

            If Foundation(0) IsNot Nothing Then
                ' Pt1 is the local origin, which the Y rotation leaves in place, shifted to x =
                ' +W1/2, rotated by m_AngZ and moved to the pylon origin. Example: W1 = 20, m_AngZ
                ' = 0 and origin (100, 50, 0) give Pt1 = (110, 50, 0).
                Dim sLegCline As sLine3D = GetRightLegCline()
                Foundation(0).X0 = sLegCline.Pt1.X
                Foundation(0).Y0 = sLegCline.Pt1.Y
                Foundation(0).Z0 = sLegCline.Pt1.Z
            End If

            If Foundation(1) IsNot Nothing Then
                Dim sLegCline As sLine3D = GetLeftLegCline()
                Foundation(1).X0 = sLegCline.Pt1.X
                Foundation(1).Y0 = sLegCline.Pt1.Y
                Foundation(1).Z0 = sLegCline.Pt1.Z
            End If
        End Set
    End Property

    <Browsable(False)> _
    Public Property XSWidthBot() As Double
        Get
            Return Me.m_XSWidthBot
        End Get
        Set(ByVal value As Double)
            ' Unlike WidthBot, the section setters only store the value. Nothing is moved, and the
            ' mesh and frames read the new value the next time they are built.
            Me.m_XSWidthBot = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property XSDepthBot() As Double
        Get
            Return Me.m_XSDepthBot
        End Get
        Set(ByVal value As Double)
            Me.m_XSDepthBot = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property XSWidthTop() As Double
        Get
            Return Me.m_XSWidthTop
        End Get
        Set(ByVal value As Double)
            Me.m_XSWidthTop = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property XSDepthTop() As Double
        Get
            Return Me.m_XSDepthTop
        End Get
        Set(ByVal value As Double)
            Me.m_XSDepthTop = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property XSWidthBotUpper() As Double
        Get
            Return Me.m_XSWidthBotUpper
        End Get
        Set(ByVal value As Double)
            Me.m_XSWidthBotUpper = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property XSDepthBotUpper() As Double
        Get
            Return Me.m_XSDepthBotUpper
        End Get
        Set(ByVal value As Double)
            Me.m_XSDepthBotUpper = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property XSWidthTopUpper() As Double
        Get
            Return Me.m_XSWidthTopUpper
        End Get
        Set(ByVal value As Double)
            Me.m_XSWidthTopUpper = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property XSDepthTopUpper() As Double
        Get
            Return Me.m_XSDepthTopUpper
        End Get
        Set(ByVal value As Double)
            Me.m_XSDepthTopUpper = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property BeamBotHeight() As Double
        Get
            Return Me.m_BeamBotHeight
        End Get
        Set(ByVal value As Double)
            Me.m_BeamBotHeight = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property BeamBotWidth() As Double
        Get
            Return Me.m_BeamBotWidth
        End Get
        Set(ByVal value As Double)
            Me.m_BeamBotWidth = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property BeamBotDepth() As Double
        Get
            Return Me.m_BeamBotDepth
        End Get
        Set(ByVal value As Double)
            Me.m_BeamBotDepth = value
        End Set
    End Property
#End Region

#Region "Read Write"
    ''' <summary>
    ''' The read order must mirror WriteSelf: start, version, dimensions (from version 2), base
    ''' data, end. Version 0 or below, or above s_ClassVersion, is rejected before any base data
    ''' is read.
    ''' </summary>
    Protected Overrides Sub ReadSelf(ByVal stream As IStreamRead)
        ' Like any first method, make sure that the stream is valid
        If stream Is Nothing Then
            ' A null stream raises a cException before any read happens.
            Throw New cException(cException.eType.eSuccess)
        End If

        ' All the Read self functions should begin with a ReadStart
        stream.ReadStart()

        ' Read the Class version first of all
        Dim version As Integer
        ' The version must be read first, because it decides which blocks follow.
        stream.Read("s_ClassVersion", version)

        ' Check if the read version is ok by Out Of Bound version test
        If version <= 0 OrElse version > s_ClassVersion Then
            Throw New cException(cException.eType.eStreamReadWriteFormatError)
        ElseIf version <= 2 Then
            If version >= 2 Then
                ' The keys and their order must match WriteSelf exactly, since the stream is read
                ' sequentially.
                stream.Read("WidthBot", m_WidthBot)
                stream.Read("XSWidthBot", m_XSWidthBot)
                stream.Read("XSDepthBot", m_XSDepthBot)
                stream.Read("XSWidthTop", m_XSWidthTop)
                stream.Read("XSDepthTop", m_XSDepthTop)
                stream.Read("XSWidthBotUpper", m_XSWidthBotUpper)
                stream.Read("XSDepthBotUpper", m_XSDepthBotUpper)
                stream.Read("XSWidthTopUpper", m_XSWidthTopUpper)
                stream.Read("XSDepthTopUpper", m_XSDepthTopUpper)
                stream.Read("BeamBotHeight", m_BeamBotHeight)
                stream.Read("BeamBotWidth", m_BeamBotWidth)
                stream.Read("BeamBotDepth", m_BeamBotDepth)
            End If
            ' Base data follows the dimensions, because WriteSelf writes it after them.
            MyBase.ReadSelf(stream)
        Else
            Throw New cException(cException.eType.eStreamReadWriteFormatError)
        End If

        ' The Read should finish by a ReadEnd
        stream.ReadEnd()
    End Sub

    Protected Overrides Sub WriteSelf(ByVal stream As IStreamWrite)
        ' Like any first method, make sure that the stream is valid
        If stream Is Nothing Then
            Throw New cException(cException.eType.eSuccess)
        End If

        ' Start by WriteStart
        stream.WriteStart(MyBase.GetType().ToString)

        ' First write the class version
        stream.Write("s_ClassVersion", s_ClassVersion)

        ' Write self's properties
        stream.Write("WidthBot", m_WidthBot)
        stream.Write("XSWidthBot", m_XSWidthBot)
        stream.Write("XSDepthBot", m_XSDepthBot)
        stream.Write("XSWidthTop", m_XSWidthTop)
        stream.Write("XSDepthTop", m_XSDepthTop)
        stream.Write("XSWidthBotUpper", m_XSWidthBotUpper)
        stream.Write("XSDepthBotUpper", m_XSDepthBotUpper)
        stream.Write("XSWidthTopUpper", m_XSWidthTopUpper)
        stream.Write("XSDepthTopUpper", m_XSDepthTopUpper)
        stream.Write("BeamBotHeight", m_BeamBotHeight)
        stream.Write("BeamBotWidth", m_BeamBotWidth)
        stream.Write("BeamBotDepth", m_BeamBotDepth)
        ' Base data is written last, inside this object's start and end markers.
        MyBase.WriteSelf(stream)

        ' Write self data and end writing
        stream.WriteEnd()
    End Sub
#End Region

#Region "3-D Graphics Methods"

    ''' <summary>
    ''' Geometric mesh for display
    ''' </summary>
    Public Overrides Function GetGeometicMesh(ByVal inDS As cDisplaySettings) As cGMEntities
        ' This assignment changes the caller's MeshPrefs object, and the value remains set after
        ' the method returns.
        inDS.MeshPrefs.ParentType = "Pylon"

        Dim RetMesh As New cGMEntities(0)

        '--------------------
        ' Lower legs
        Dim totalHeight As Double = m_HeightHB + m_HeightHA

        ' Angle
        ' The legs of the A-Frame are sloped. ang1 is the angle
        ' in the XY plane containing the leg angle in the
        ' XZ plane
        Dim outerSQPointsX1() As sPoint3D
        ' The lower-leg bottom section is used for both legs.
        outerSQPointsX1 = GetPointsForXSSection(m_XSWidthBot, m_XSDepthBot)

        ' This is a plain ratio that is then used as an angle in radians. Example with metric
        ' defaults (W1 = 20, D1 = 2, H1 = 20): (20 − 4) × 0.5 / 20 = 0.4, so tanAng1 ≈ 0.4228.
        ' Only tanAng1 feeds the tie-beam placement below.
        Dim ang1 As Double = (m_WidthBot - 2.0R * m_XSDepthBot) * 0.5R / m_HeightH1
        Dim extMod As Double = 0.99R / Math.Cos(ang1)
        Dim tanAng1 As Double = Math.Tan(ang1)

        ' Tilt of each leg from vertical so that it reaches the node. Example: W1 = 20 and H1 = 20
        ' give atan(0.5) ≈ 0.4636 rad (about 26.6°).
        Dim ang2 As Double = Math.Atan(m_WidthBot / (2.0R * m_HeightH1))

        ' Leg length from a foot at (±W1/2, 0, 0) to the node at (0, 0, H1). Example: √(10² + 20²)
        ' ≈ 22.36.
        Dim rad As Double = Math.Sqrt((m_WidthBot / 2.0R) ^ 2.0R + (m_HeightH1) ^ 2.0R)

        ' Two stations, at 0 and 1 along the extrusion, scale depth and width from 1 to Top/Bot.
        ' Equal sections give no taper. A zero bottom size gives an infinite or NaN factor,
        ' because Double division does not throw.
        Dim sExtrudeParams As New sExtrudeParams( _
                             2, _
                             New Double() {0.0R, 1.0R}, _
                             New Double() {1.0R, m_XSDepthTop / m_XSDepthBot}, _
                             New Double() {1.0R, m_XSWidthTop / m_XSWidthBot}, _
                             True)

        ' The section is extruded along local Z from 0 to rad, so the leg starts upright at the
        ' origin before it is tilted.
        Dim sPolygonXS As New sPolygonXS( _
                             outerSQPointsX1, _
                             New sPoint3D(0.0R, 0R, 0R), _
                             New sPoint3D(0.0R, 0.0R, 0R), _
                             New sPoint3D(0.0R, 0.0R, rad))

        ' The same section mesh is built twice. The two copies are tilted by opposite angles about
        ' Y and shifted to x = ∓W1/2, so they mirror each other about the x = 0 plane.
        Dim GMLegRight As cGMEntities = sPolygonXS.GetGlobalMesh(inDS.MeshPrefs, sExtrudeParams)
        GMLegRight.Transform(sMatrix.RotationY(-ang2))
        GMLegRight.Move(-m_WidthBot / 2.0, 0.0R, 0R)

        Dim GmLegLeft As cGMEntities = sPolygonXS.GetGlobalMesh(inDS.MeshPrefs, sExtrudeParams)
        GmLegLeft.Transform(sMatrix.RotationY(ang2))
        GmLegLeft.Move(m_WidthBot / 2.0, 0.0R, 0R)

        '-----------
        ' Upper Legs
        outerSQPointsX1 = GetPointsForXSSection(m_XSWidthBotUpper, m_XSDepthBotUpper)

        ' The shaft is not tilted: it runs along local Z from the node height H1 up to HA + HB.
        Dim sPolygonXS1 As New sPolygonXS( _
                             outerSQPointsX1, _
                             New sPoint3D(0.0R, 0R, 0R), _
                             New sPoint3D(0.0R, 0.0R, m_HeightH1), _
                             New sPoint3D(0.0R, 0.0R, totalHeight))

        ' This reassignment replaces the lower-leg taper with the upper-shaft ratios before the
        ' shaft mesh is built.
        sExtrudeParams = New sExtrudeParams( _
                             2, _
                             New Double() {0.0R, 1.0R}, _
                             New Double() {1.0R, m_XSDepthTopUpper / m_XSDepthBotUpper}, _
                             New Double() {1.0R, m_XSWidthTopUpper / m_XSWidthBotUpper}, _
                             True)
        Dim GmLegs As cGMEntities = sPolygonXS1.GetGlobalMesh(inDS.MeshPrefs, sExtrudeParams)

        RetMesh.Add(GMLegRight)
        RetMesh.Add(GmLegLeft)
        RetMesh.Add(GmLegs)

        '-----------------
        ' Beam to tie legs
        outerSQPointsX1 = GetPointsForXSSection(m_BeamBotWidth, m_BeamBotDepth)
        ' Beam length is W1 reduced by tan(ang1) × H2 at each end. Example: W1 = 20, H2 = 5 and
        ' tanAng1 ≈ 0.4228 give about 15.77.
        Dim sPolygonXS2 As New sPolygonXS( _
                             outerSQPointsX1, _
                             New sPoint3D(0.0R, 0R, 0R), _
                             New sPoint3D(0.0R, 0.0R, 0.0R), _
                             New sPoint3D(0.0R, 0.0R, m_WidthBot - 2.0R * tanAng1 * m_BeamBotHeight))

        Dim gmBeam As cGMEntities = sPolygonXS2.GetLocalMesh(inDS.MeshPrefs)
        ' Turns the beam's extrusion direction from local Z into the horizontal X direction.
        gmBeam.Transform(sMatrix.RotationY(-Math.PI / 2.0R))
        ' The start is shifted inward from x = −W1/2 by the same tan(ang1) × H2 that was taken off
        ' each end of the length, and lifted to z = H2.
        gmBeam.Move(-m_WidthBot / 2.0R + tanAng1 * m_BeamBotHeight, 0.0R, m_BeamBotHeight)
        ' The beam gets the Beam display-tag colour. The rest of the assembly uses the Pylon tag
        ' colour below.
        gmBeam.AssignColor(xApp.DisplaySettings.GetColorForObjectTag(Me, BriviNor.Core.BridgeObjectDisplayTags.Beam))
        RetMesh.Add(gmBeam)


        '------------
        RetMesh.AssignColor(xApp.DisplaySettings.GetColorForObjectTag(Me, BriviNor.Core.BridgeObjectDisplayTags.Pylon))
        ' Rotating about the local origin before moving keeps the pylon turning about its own
        ' base. Moving first would swing it around the global origin.
        RetMesh.Transform(sMatrix.RotationZ(xApp.DegToRad(m_AngZ)))
        RetMesh.Move(Me.m_X0, Me.m_Y0, Me.m_Z0)

        Return RetMesh
    End Function

    Public Overrides Sub UpdateBounds(ByRef inB As sBounds3D)
        ' Only two corners are fed to the bounds: the left foot and a point at full height above
        ' the right foot. The box therefore spans W1 across and HA + HB up, with no allowance for
        ' section sizes.
        Dim sLine As New sLine3D(New sPoint3D(-m_WidthBot / 2.0R, 0.0R, 0.0R), New sPoint3D(m_WidthBot / 2.0R, 0.0R, _
                                                                                              m_HeightHA + m_HeightHB))
        ' The corners get the same Z rotation and move as the mesh, so the bounds follow the drawn
        ' pylon.
        sLine.Transform(sMatrix.RotationZ(xApp.DegToRad(m_AngZ)))
        sLine.Move(m_X0, m_Y0, m_Z0)
        sLine.Pt1.UpdateBounds(inB)
        sLine.Pt2.UpdateBounds(inB)
    End Sub

    ''' <summary>
    ''' Builds the analysis frame directly in global coordinates. The legs lie in the plane x =
    ''' X0 and span y = Y0 ± W1/2. m_AngZ is not applied here.
    ''' </summary>
    Public Overrides Function GetFrameObjects(ByVal inOpts As sSAPMeshOptions, ByVal inMod As cSapModel) As cSAPFrames
        Dim RetFrames As New cSAPFrames

        Dim height1 As Double
        height1 = Me.m_HeightH1

        '-------------------
        ' Nodes

        ' ang1 is the angle from the YZ plane
        Dim ang1 As Double = (Me.m_WidthBot - Me.m_XSWidthTop) * 0.5R / height1

        Dim extMod As Double = 1.0R / Math.Cos(ang1)
        Dim tanAng1 As Double = Math.Tan(ang1)

        '-------------------
        ' Frame Objects

        ' 1=bottom width right - foundation right point
        ' 2=bottom width left - foundation left point
        ' 3=top of lower leg
        ' 4=0.0, 0.0, top of upper leg
        ' 5=top of beam, left
        ' 6=top of beam, right
        Dim points(6) As sPoint3D
        ' Feet lie at y = Y0 ∓ W1/2 in the plane x = X0. The node (3) and shaft top (4) sit
        ' directly above the origin. Dim points(6) gives indexes 0 to 6, and the legend numbers 1
        ' to 6 are used directly as indexes.
        points(1) = New sPoint3D(m_X0, m_Y0 - m_WidthBot / 2.0R, m_Z0)
        points(2) = New sPoint3D(m_X0, m_Y0 + m_WidthBot / 2.0R, m_Z0)
        points(3) = New sPoint3D(m_X0, m_Y0, m_Z0 + height1)
        points(4) = New sPoint3D(m_X0, m_Y0, m_Z0 + m_HeightHA + m_HeightHB)

        ' Similar triangles: a leg's half-spacing at height z is (H1 − z) × (W1/2) / H1. Example:
        ' W1 = 20, H1 = 20, H2 = 5 give beamLowZ = 15 and halfWidth = 7.5. The beam ends therefore
        ' lie on the leg frames at z = Z0 + 5.
        Dim beamLowZ As Double = height1 - Me.m_BeamBotHeight
        Dim halfWidth As Double = (beamLowZ) * m_WidthBot * 0.5R / height1
        points(5) = New sPoint3D(m_X0, m_Y0 - halfWidth, m_Z0 + m_BeamBotHeight)
        points(6) = New sPoint3D(m_X0, m_Y0 + halfWidth, m_Z0 + m_BeamBotHeight)

        Dim sFrame As cSAPFrame

        '----
        sFrame = New cSAPFrame
        ' Leg1 runs from the foot at Y0 − W1/2 to the node and tapers from the bottom to the top
        ' lower-leg section. Each cFrameSection here takes depth before width.
        With sFrame
            .Name = Me.Name & "-Leg1"
            .Pt1 = New cSAPPoint(points(1))
            .Pt2 = New cSAPPoint(points(3))

            .StartXs = New cFrameSection(Me.Name & "-X1", eStandardMatUsage.Pylon, m_XSDepthBot, _
                                          m_XSWidthBot)
            .EndXs = New cFrameSection(Me.Name & "-X1", eStandardMatUsage.Pylon, m_XSDepthTop, _
                                                          m_XSWidthTop)

            ' The model returns the frame property for the start and end section pair.
            .FrameProp = inMod.GetFrameProperty(eStandardMatUsage.Pylon, .StartXs, .EndXs)
        End With
        RetFrames.Add(sFrame)

        '----
        sFrame = New cSAPFrame
        ' Leg2 mirrors Leg1 from the other foot, with identical sections.
        With sFrame
            .Name = Me.Name & "-Leg2"
            .Pt1 = New cSAPPoint(points(2))
            .Pt2 = New cSAPPoint(points(3))

            .StartXs = New cFrameSection(Me.Name & "-X1", eStandardMatUsage.Pylon, m_XSDepthBot, _
                                         m_XSWidthBot)
            .EndXs = New cFrameSection(Me.Name & "-X1", eStandardMatUsage.Pylon, m_XSDepthTop, _
                                                          m_XSWidthTop)

            .FrameProp = inMod.GetFrameProperty(eStandardMatUsage.Pylon, .StartXs, .EndXs)
        End With
        RetFrames.Add(sFrame)

        '----
        sFrame = New cSAPFrame
        ' The shaft runs from the node to the top, using the upper-section pair.
        With sFrame
            .Name = Me.Name & "-Upper"
            .Pt1 = New cSAPPoint(points(3))
            .Pt2 = New cSAPPoint(points(4))

            .StartXs = New cFrameSection(Me.Name & "-X2", eStandardMatUsage.Pylon, m_XSDepthBotUpper, _
                                                                        m_XSWidthBotUpper)
            .EndXs = New cFrameSection(Me.Name & "-X2", eStandardMatUsage.Pylon, m_XSDepthTopUpper, _
                                                                          m_XSWidthTopUpper)
            .FrameProp = inMod.GetFrameProperty(eStandardMatUsage.Pylon, .StartXs, .EndXs)
        End With
        RetFrames.Add(sFrame)

        sFrame = New cSAPFrame
        ' The tie beam is prismatic: EndXs is the same section object as StartXs.
        With sFrame
            .Name = Me.Name & "-B1"
            .Pt1 = New cSAPPoint(points(5))
            .Pt2 = New cSAPPoint(points(6))

            .StartXs = New cFrameSection(Me.Name & "-B1", eStandardMatUsage.Pylon, m_BeamBotDepth, _
                                                                        m_BeamBotWidth)
            .EndXs = .StartXs
            .FrameProp = inMod.GetFrameProperty(eStandardMatUsage.Pylon, .StartXs, .EndXs)
        End With
        RetFrames.Add(sFrame)

        Return RetFrames
    End Function

    ''' <summary>
    ''' Restituisce la cline del lembo DX
    ''' </summary>
    Public Function GetRightLegCline() As sLine3D
        ' height1 here is HA + HB − H1, and the angle uses the top lower-leg width. Example: HA +
        ' HB = 40, H1 = 20, W1 = 20, B2 = 1.5 give height1 = 20 and ang1 = 18.5 × 0.5 / 20 =
        ' 0.4625. The line length is then 20 × 1.01 / cos(0.4625) ≈ 22.57.
        Dim totalHeight As Double = m_HeightHB + m_HeightHA
        Dim height1 As Double = totalHeight - m_HeightH1

        Dim ang1 As Double = (m_WidthBot - m_XSWidthTop) * 0.5R / height1

        Dim extMod As Double = 1.01R / Math.Cos(ang1)
        Dim extMod2 As Double = 1.0R / Math.Tan(ang1)
        ' The line starts as a vertical segment at the origin. It is tilted about Y, shifted to x
        ' = +W1/2, then rotated and placed like the mesh, so Pt1 is the foot used by the WidthBot
        ' setter for Foundation 0.
        Dim retLine As New sLine3D(0.0R, 0.0R, 0.0R, 0.0R, 0.0R, height1 * extMod)
        retLine.Transform(sMatrix.RotationY(ang1))
        retLine.Move(m_WidthBot / 2.0R, 0.0R, 0.0R)
        retLine.Transform(sMatrix.RotationZ(xApp.DegToRad(m_AngZ)))
        retLine.Move(m_X0, m_Y0, m_Z0)
        Return retLine
    End Function

    ''' <summary>
    ''' Restituisce la cline del lembo SX
    ''' </summary>
    Public Function GetLeftLegCline() As sLine3D
        Dim totalHeight As Double = m_HeightHB + m_HeightHA
        Dim height1 As Double = totalHeight - m_HeightH1

        Dim ang1 As Double = (m_WidthBot - m_XSWidthTop) * 0.5R / height1

        Dim extMod As Double = 1.01R / Math.Cos(ang1)
        Dim extMod2 As Double = 1.0R / Math.Tan(ang1)
        ' Mirror of GetRightLegCline: the tilt is −ang1 and the shift is −W1/2. Its Pt1 places
        ' Foundation 1.
        Dim retLine As New sLine3D(0.0R, 0.0R, 0.0R, 0.0R, 0.0R, height1 * extMod)
        retLine.Transform(sMatrix.RotationY(-ang1))
        retLine.Move(-m_WidthBot / 2.0R, 0.0R, 0.0R)
        retLine.Transform(sMatrix.RotationZ(xApp.DegToRad(m_AngZ)))
        retLine.Move(m_X0, m_Y0, m_Z0)
        Return retLine
    End Function

    ''' <summary>
    ''' Returns a line in global coordinates
    ''' passing through the top of the lower legs (z=totalHeight-height1)
    ''' and the center of the top of the upper legs (z=totalHeight)
    ''' </summary>
    Public Function GetMidCline() As sLine3D
        ' The line length always equals HA + HB - H1.
        Dim totalHeight As Double = m_HeightHB + m_HeightHA
        Dim MinH As Double = m_HeightH1

        ' A rotation about Z leaves points on the Z axis fixed, so both ends stay directly above
        ' the origin at Z0 + H1 and Z0 + HA + HB.
        Dim ret As New sLine3D(0.0R, 0.0R, MinH, 0.0R, 0.0R, totalHeight)
        ret.Transform(sMatrix.RotationZ(xApp.DegToRad(m_AngZ)))
        ret.Move(m_X0, m_Y0, m_Z0)
        Return ret

    End Function

#End Region

#Region "Object display tab"
    <Browsable(False)> _
    Public Overrides Property SubPropertyObjects() As System.Collections.Generic.List(Of cSubProperyObject)
        Get
            ' Each call returns a new list holding one tab bound to this object, so grid edits in
            ' that tab write straight into this pylon.
            Return New List(Of cSubProperyObject) From { _
                New cTabProperties(Me, "Properties") _
            }
        End Get
        Set(ByVal value As List(Of cSubProperyObject))
            ' do nothing:  make this a read only property
        End Set
    End Property

#End Region

#Region "PropertyGrid"

    ''' <summary>
    ''' Class defining the way properties are sorted
    ''' </summary>
    Public Class PropertyNameSorter
        Inherits cPropertyNameSorterBase

        Public Sub New()
            ' The outer class defines no explicit property order. Ordering is handled by the tab's
            ' own sorter.
            SortOrder = New String() {
            }
        End Sub
    End Class

    ''' <summary>
    ''' MyType ties the inherited attribute behaviour to cPylonAFrame. The category, display-name
    ''' and user-table classes below do the same.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase
        Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub

        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cPylonAFrame)
            End Get
        End Property
    End Class

    Public Class cCategoryAttribute
        Inherits cCategoryAttributeBase
        Sub New(ByVal CategoryData As String)
            MyBase.New(CategoryData)
        End Sub

        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cPylonAFrame)
            End Get
        End Property

        ''' <summary>
        ''' Overloads hides the base Description. The text comes from cI18N.GT, given the category
        ''' string and this type's full name.
        ''' </summary>
        Public Overloads ReadOnly Property Description() As String
            Get
                Return cI18N.GT(MyBase.Category, MyType.FullName)
            End Get
        End Property
    End Class

    Public Class cDisplayNameAttribute
        Inherits cDisplayNameAttributeBase
        Sub New(ByVal DisplayText As String)
            MyBase.New(DisplayText)
        End Sub

        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cPylonAFrame)
            End Get
        End Property
    End Class

    Public Class cUserTableAttribute
        Inherits cUserTableAttributeBase
        ''' <summary>
        ''' Forwards the field name, the show flag and the repeat flag to the base; the repeat flag
        ''' defaults to False.
        ''' </summary>
        Sub New(ByVal DefaultUserFieldName As String, ByVal ShowField As Boolean, Optional ByVal RepeatFieldAtTableBreaks As Boolean = False)
            MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
        End Sub

        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cPylonAFrame)
            End Get
        End Property
    End Class

    <TypeConverterAttribute(GetType(cTabProperties.PropertyNameSorter))> _
    Private Class cTabProperties
        Inherits cSubProperyObject


        ''' <summary>
        ''' Category keys for the attributes below. They group the grid into general, geometry,
        ''' lower-leg, upper-leg and beam sections.
        ''' </summary>
        Protected Const CategoryGeneral As String = "General\5"
        Protected Const CategoryGeometry As String = "Geometry\4"
        Protected Const CategoryLowerLegs As String = "Lower Legs, X1\3"
        Protected Const CategoryUpperLegs As String = "Upper Legs, X2\2"
        Protected Const CategoryLowerBeam As String = "Lower Beam, X3\1"

        Private _Parent As cPylonAFrame

        ''' <summary>
        ''' Parent must be set before UpdateBrowsableProperties runs, since every property reads
        ''' through it.
        ''' </summary>
        Sub New(ByVal inObj As cPylonAFrame, ByVal inCap As String)
            Me.Parent = inObj
            Me.Caption = inCap
            UpdateBrowsableProperties()
        End Sub


        <Browsable(False)> _
        Public Property Parent() As cPylonAFrame
            Get
                Return _Parent
            End Get
            Set(ByVal value As cPylonAFrame)
                _Parent = value
            End Set
        End Property

        ''' <summary>
        ''' The colour is forwarded to the parent but hidden from the grid by Browsable(False).
        ''' </summary>
        <Browsable(False), [ReadOnly](False), cModelNamed.cCategory(CategoryGeneral), cDisplayName("Color"), cModelNamed.cDescription("Display Color.")> _
        Public Property DisplayColor() As System.Drawing.Color
            Get
                Return Me.Parent.DisplayColor
            End Get
            Set(ByVal value As System.Drawing.Color)
                Me.Parent.DisplayColor = value
            End Set
        End Property

        ''' <summary>
        ''' ShouldSerialize returning False makes the grid treat the value as not modified and keeps
        ''' designers from persisting it. The same holds for every ShouldSerialize function in this
        ''' class; the data is persisted through the parent's WriteSelf.
        ''' </summary>
        Private Function ShouldSerializeDisplayColor() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Shown but read-only, because the A-frame type is fixed by InitializeMeFrom's defaults.
        ''' </summary>
        <Browsable(True), [ReadOnly](True), cModelNamed.cCategory(CategoryGeneral), cDisplayName("Pylon Type"), cModelNamed.cDescription("Type of the pylon."), TypeConverter(GetType(cEnumTypeConverter))> _
        Public Property PylonType() As BridgePylonTypes
            Get
                Return Me.Parent.PylonType
            End Get
            Set(ByVal value As BridgePylonTypes)
                Me.Parent.PylonType = value
            End Set
        End Property

        Private Function ShouldSerializePylonType() As Boolean
            Return False
        End Function


        <Browsable(True), [ReadOnly](False), cModelNamed.cCategory(CategoryGeometry), cDisplayName("Height Above Deck, Hp"), cModelNamed.cDescription("Height of the pylon from the top of the deck to the tip of the pylon."), Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))> _
        Public Property HeightAboveDeck() As Double
            Get
                Return Me.Parent.HeightAboveDeck
            End Get
            Set(ByVal value As Double)
                Me.Parent.HeightAboveDeck = value
            End Set
        End Property

        Private Function ShouldSerializeHeightAboveDeck() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Edits the parent's m_HeightH1, the node height used by the mesh and the frames.
        ''' </summary>
        <Browsable(True), [ReadOnly](False), cModelNamed.cCategory(CategoryGeometry), cDisplayName("Lower Height, H1"), cModelNamed.cDescription("Height of the lower part of the pier, from the top of the foundation."), Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))> _
        Public Property LowerHeight() As Double
            Get
                Return Me.Parent.LowerHeight
            End Get
            Set(ByVal value As Double)
                Me.Parent.LowerHeight = value
            End Set
        End Property

        Private Function ShouldSerializeLowerHeight() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Goes through the parent's WidthBot setter, so editing this also moves both foundations.
        ''' </summary>
        <Browsable(True), [ReadOnly](False), cModelNamed.cCategory(CategoryGeometry), cDisplayName("Leg Spacing at Bottom, W1"), cModelNamed.cDescription("Spacing of the legs at bottom of the pylon (c/c)."), Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))> _
        Public Property WidthBot() As Double
            Get
                Return Me.Parent.WidthBot
            End Get
            Set(ByVal value As Double)
                Me.Parent.WidthBot = value
            End Set
        End Property

        Private Function ShouldSerializeWidthBot() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' The four lower-leg properties use the display names B1, D1, B2 and D2. The upper-leg
        ''' group below reuses the same names under its own category, so the category is what tells
        ''' them apart.
        ''' </summary>
        <Browsable(True), [ReadOnly](False), cModelNamed.cCategory(CategoryLowerLegs), cDisplayName("Bot. Section Width, B1"), cModelNamed.cDescription("Total section width along local axis-2, at the bottom of the leg (along bridge axis)."), Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))> _
        Public Property XSWidthBot() As Double
            Get
                Return Me.Parent.XSWidthBot
            End Get
            Set(ByVal value As Double)
                Me.Parent.XSWidthBot = value
            End Set
        End Property

        Private Function ShouldSerializeXSWidthBot() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False), cModelNamed.cCategory(CategoryLowerLegs), cDisplayName("Bot. Section Depth, D1"), cModelNamed.cDescription("Total section depth along local axis-3, at the bottom of the leg (normal to bridge axis)."), Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))> _
        Public Property XSDepthBot() As Double
            Get
                Return Me.Parent.XSDepthBot
            End Get
            Set(ByVal value As Double)
                Me.Parent.XSDepthBot = value
            End Set
        End Property

        Private Function ShouldSerializeXSDepthBot() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False), cModelNamed.cCategory(CategoryLowerLegs), cDisplayName("Top Section Width, B2"), cModelNamed.cDescription("Total section width along local axis-2, at the top of the leg (along bridge axis)."), Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))> _
        Public Property XSWidthTop() As Double
            Get
                Return Me.Parent.XSWidthTop
            End Get
            Set(ByVal value As Double)
                Me.Parent.XSWidthTop = value
            End Set
        End Property

        Private Function ShouldSerializeXSWidthTop() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False), cModelNamed.cCategory(CategoryLowerLegs), cDisplayName("Top Section Depth, D2"), cModelNamed.cDescription("Total section depth along local axis-3, at the top of the leg (normal to bridge axis)."), Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))> _
        Public Property XSDepthTop() As Double
            Get
                Return Me.Parent.XSDepthTop
            End Get
            Set(ByVal value As Double)
                Me.Parent.XSDepthTop = value
            End Set
        End Property

        Private Function ShouldSerializeXSDepthTop() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False), cModelNamed.cCategory(CategoryUpperLegs), cDisplayName("Bot. Section Width, B1"), cModelNamed.cDescription("Total section width along local axis-2, at the bottom of the leg (along bridge axis)."), Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))> _
        Public Property XSWidthBotUpper() As Double
            Get
                Return Me.Parent.XSWidthBotUpper
            End Get
            Set(ByVal value As Double)
                Me.Parent.XSWidthBotUpper = value
            End Set
        End Property

        Private Function ShouldSerializeXSWidthBotUpper() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False), cModelNamed.cCategory(CategoryUpperLegs), cDisplayName("Bot. Section Depth, D1"), cModelNamed.cDescription("Total section depth along local axis-3, at the bottom of the leg (normal to bridge axis)."), Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))> _
        Public Property XSDepthBotUpper() As Double
            Get
                Return Me.Parent.XSDepthBotUpper
            End Get
            Set(ByVal value As Double)
                Me.Parent.XSDepthBotUpper = value
            End Set
        End Property

        Private Function ShouldSerializeXSDepthBotUpper() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False), cModelNamed.cCategory(CategoryUpperLegs), cDisplayName("Top Section Width, B2"), cModelNamed.cDescription("Total section width along local axis-2, at the top of the leg (along bridge axis)."), Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))> _
        Public Property XSWidthTopUpper() As Double
            Get
                Return Me.Parent.XSWidthTopUpper
            End Get
            Set(ByVal value As Double)
                Me.Parent.XSWidthTopUpper = value
            End Set
        End Property

        Private Function ShouldSerializeXSWidthTopUpper() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False), cModelNamed.cCategory(CategoryUpperLegs), cDisplayName("Top Section Depth, D2"), cModelNamed.cDescription("Total section depth along local axis-3, at the top of the leg (normal to bridge axis)."), Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))> _
        Public Property XSDepthTopUpper() As Double
            Get
                Return Me.Parent.XSDepthTopUpper
            End Get
            Set(ByVal value As Double)
                Me.Parent.XSDepthTopUpper = value
            End Set
        End Property

        Private Function ShouldSerializeXSDepthTopUpper() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' The beam height is measured from the pylon base, and GetFrameObjects uses it to find
        ''' where the beam meets the legs.
        ''' </summary>
        <Browsable(True), [ReadOnly](False), cModelNamed.cCategory(CategoryLowerBeam), cDisplayName("Beam Height, H2"), cModelNamed.cDescription("Height of the beam center line from the top of the foundation."), Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))> _
        Public Property BeamBotHeight() As Double
            Get
                Return Me.Parent.BeamBotHeight
            End Get
            Set(ByVal value As Double)
                Me.Parent.BeamBotHeight = value
            End Set
        End Property

        Private Function ShouldSerializeBeamBotHeight() As Boolean
            Return False
        End Function


        <Browsable(True), [ReadOnly](False), cModelNamed.cCategory(CategoryLowerBeam), cDisplayName("Section Width, B"), cModelNamed.cDescription("Total section width along local axis-3 (along bridge axis)."), Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))> _
        Public Property BeamBotWidth() As Double
            Get
                Return Me.Parent.BeamBotWidth
            End Get
            Set(ByVal value As Double)
                Me.Parent.BeamBotWidth = value
            End Set
        End Property

        Private Function ShouldSerializeBeamBotWidth() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False), cModelNamed.cCategory(CategoryLowerBeam), cDisplayName("Section Depth, D"), cModelNamed.cDescription("Total section depth along local axis-1 of the pylon (along pylon height)."), Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))> _
        Public Property BeamBotDepth() As Double
            Get
                Return Me.Parent.BeamBotDepth
            End Get
            Set(ByVal value As Double)
                Me.Parent.BeamBotDepth = value
            End Set
        End Property

        Private Function ShouldSerializeBeamBotDepth() As Boolean
            Return False
        End Function


        ''' <summary>
        ''' Adds nothing to the base behaviour. It is called once from the constructor.
        ''' </summary>
        Friend Overrides Sub UpdateBrowsableProperties()
            MyBase.UpdateBrowsableProperties()

        End Sub

        ''' <summary>
        ''' display name attribute
        ''' </summary>
        Public Class cDisplayNameAttribute
            Inherits cDisplayNameAttributeBase
            ''' <summary>
            ''' Inside cTabProperties, the unqualified cDisplayName attributes above resolve to this
            ''' nested class, whose MyType is cTabProperties. Category and description are qualified
            ''' with cModelNamed explicitly.
            ''' </summary>
            Sub New(ByVal DisplayText As String)
                MyBase.New(DisplayText)
            End Sub

            Protected Overrides ReadOnly Property MyType() As System.Type
                Get
                    Return GetType(cTabProperties)
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Class defining the way properties are sorted
        ''' </summary>
        Public Class PropertyNameSorter
            Inherits cPropertyNameSorterBase

            Public Sub New()
                ' New String(15) gives 16 slots, one for each grid property below; adding a
                ' property means enlarging this array. Each entry names its property through a
                ' lambda, so a renamed or removed property fails to compile. The order runs
                ' general, geometry, lower legs, upper legs, beam.
                SortOrder = New String(15) {}
                SortOrder(0) = GetPropertyName(Function(obj As cPylonAFrame.cTabProperties) obj.DisplayColor)
                SortOrder(1) = GetPropertyName(Function(obj As cPylonAFrame.cTabProperties) obj.PylonType)
                SortOrder(2) = GetPropertyName(Function(obj As cPylonAFrame.cTabProperties) obj.HeightAboveDeck)
                SortOrder(3) = GetPropertyName(Function(obj As cPylonAFrame.cTabProperties) obj.LowerHeight)
                SortOrder(4) = GetPropertyName(Function(obj As cPylonAFrame.cTabProperties) obj.WidthBot)

                SortOrder(5) = GetPropertyName(Function(obj As cPylonAFrame.cTabProperties) obj.XSWidthBot)
                SortOrder(6) = GetPropertyName(Function(obj As cPylonAFrame.cTabProperties) obj.XSDepthBot)
                SortOrder(7) = GetPropertyName(Function(obj As cPylonAFrame.cTabProperties) obj.XSWidthTop)
                SortOrder(8) = GetPropertyName(Function(obj As cPylonAFrame.cTabProperties) obj.XSDepthTop)

                SortOrder(9) = GetPropertyName(Function(obj As cPylonAFrame.cTabProperties) obj.XSWidthBotUpper)
                SortOrder(10) = GetPropertyName(Function(obj As cPylonAFrame.cTabProperties) obj.XSDepthBotUpper)
                SortOrder(11) = GetPropertyName(Function(obj As cPylonAFrame.cTabProperties) obj.XSWidthTopUpper)
                SortOrder(12) = GetPropertyName(Function(obj As cPylonAFrame.cTabProperties) obj.XSDepthTopUpper)

                SortOrder(13) = GetPropertyName(Function(obj As cPylonAFrame.cTabProperties) obj.BeamBotHeight)
                SortOrder(14) = GetPropertyName(Function(obj As cPylonAFrame.cTabProperties) obj.BeamBotWidth)
                SortOrder(15) = GetPropertyName(Function(obj As cPylonAFrame.cTabProperties) obj.BeamBotDepth)
            End Sub
        End Class

    End Class

#End Region

End Class
