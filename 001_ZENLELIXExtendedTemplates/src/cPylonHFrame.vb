' Models an H-frame bridge pylon: two legs, a lower cross beam and an upper cross beam, with
' default sizes chosen by the database length unit. One leg-tilt rule feeds the display mesh, the
' analysis frames and the leg centre lines. That rule uses the bottom and top leg spacing and the
' total height, and foundations and cables attach to those centre lines. Each geometry method
' builds its parts in a local frame with the legs symmetric about the origin, then rotates them
' about Z by m_AngZ degrees and moves them to m_X0, m_Y0, m_Z0. The dimensions are streamed in a
' versioned block before the base data, and a nested proxy class shows them in a property grid
' tab, forwarding each edit to the pylon.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil
Imports ZENLELIX.NAUtil.Common
Imports ZENLELIX.NAUtil.Gr3D
Imports ZENLELIX.NAUtil.SapUtil.SapWrapper

''' <summary>
''' The TypeConverter gives the property grid this class's own sorter, and cClassID attaches a fixed
''' GUID to the class.
''' </summary>
<TypeConverter(GetType(cPylonHFrame.PropertyNameSorter)), cClassID("fc442c12-41ce-47d0-948c-1afccb9e8acb")>
Public Class cPylonHFrame
  Inherits cPylon

  ''' <summary>
  ''' Version written by WriteSelf. ReadSelf accepts 1 up to this value and reads the dimension
  ''' block only from version 2 on, so raising it needs a matching branch in ReadSelf.
  ''' </summary>
  Private Const s_ClassVersion As Integer = 2

  ''' <summary>
  ''' Centre-to-centre leg spacing at the base and at the tip. Their difference sets the leg tilt in
  ''' every geometry method.
  ''' </summary>
  Private m_WidthBot As Double
  Private m_WidthTop As Double
  ''' <summary>
  ''' Leg cross-section width and depth at the bottom and the top. The mesh scales the section from
  ''' the bottom values toward the top values.
  ''' </summary>
  Private m_XSWidthBot As Double
  Private m_XSDepthBot As Double
  Private m_XSWidthTop As Double
  Private m_XSDepthTop As Double
  ''' <summary>
  ''' Cross-section sizes of the lower and upper beams. Their heights are kept in the inherited
  ''' m_HeightH1 and m_HeightH2.
  ''' </summary>
  Private m_BeamBotWidth As Double
  Private m_BeamBotDepth As Double
  Private m_BeamTopWidth As Double
  Private m_BeamTopDepth As Double

  ''' <summary>
  ''' Delegates to the Boolean overload with True, so Initialize runs.
  ''' </summary>
  Public Sub New()
    Me.New(True)
  End Sub
  ''' <summary>
  ''' Passing False skips Initialize and leaves this class's dimension fields at zero until the
  ''' caller fills them. The base is constructed with False either way.
  ''' </summary>
  Public Sub New(ByVal DoInitialize As Boolean)
    MyBase.New(False)
    If DoInitialize Then Initialize()
  End Sub
  ''' <summary>
  ''' Copy constructor: InitializeMeFrom copies each dimension from value, or applies defaults when
  ''' value is Nothing.
  ''' </summary>
  Public Sub New(ByVal value As cPylonHFrame)
    MyBase.New(False)
    InitializeMeFrom(CType(value, cModelBase))
  End Sub
  ''' <summary>
  ''' Sets each dimension explicitly after Initialize, so these arguments replace any defaults it
  ''' applied. The two beam heights go into the inherited m_HeightH1 and m_HeightH2.
  ''' </summary>
  Public Sub New(ByVal inName As String, ByVal inHeightAbove As Double, ByVal inHeightBelow As Double, ByVal inWidthBot As Double, ByVal inWidthTop As Double,
                 ByVal inXSWidthBot As Double, ByVal inXSDepthBot As Double, ByVal inXSWidthTop As Double, ByVal inXSDepthTop As Double,
                 ByVal inBeamBotHeight As Double, ByVal inBeamBotWidth As Double, ByVal inBeamBotDepth As Double,
                 ByVal inBeamTopHeight As Double, ByVal inBeamTopWidth As Double, ByVal inBeamTopDepth As Double)
    MyBase.New()
    Initialize()
    Name = inName
    m_HeightHA = inHeightAbove
    m_HeightHB = inHeightBelow

    m_WidthBot = inWidthBot
    m_WidthTop = inWidthTop
    m_XSWidthBot = inXSWidthBot
    m_XSDepthBot = inXSDepthBot
    m_XSWidthTop = inXSWidthTop
    m_XSDepthTop = inXSDepthTop

    m_HeightH1 = inBeamBotHeight
    m_BeamBotWidth = inBeamBotWidth
    m_BeamBotDepth = inBeamBotDepth

    m_HeightH2 = inBeamTopHeight
    m_BeamTopWidth = inBeamTopWidth
    m_BeamTopDepth = inBeamTopDepth

  End Sub

  ''' <summary>
  ''' Copies base state first, then this class's twelve dimensions when inValue is a cPylonHFrame.
  ''' For Nothing or any other model type it applies the unit defaults, a 90 degree Z rotation, the
  ''' H image and the HFrame pylon type. Those last four are set only on this default path.
  ''' </summary>
  Protected Overrides Sub InitializeMeFrom(ByVal inValue As cModelBase)
    MyBase.InitializeMeFrom(inValue)
    Dim l_DoDefault As Boolean = True
    If inValue IsNot Nothing Then
      Dim l_Other As cPylonHFrame = TryCast(inValue, cPylonHFrame)
      If l_Other IsNot Nothing Then
        l_DoDefault = False
        m_WidthBot = l_Other.m_WidthBot
        m_WidthTop = l_Other.m_WidthTop
        m_XSWidthBot = l_Other.m_XSWidthBot
        m_XSDepthBot = l_Other.m_XSDepthBot
        m_XSWidthTop = l_Other.m_XSWidthTop
        m_XSDepthTop = l_Other.m_XSDepthTop
        m_HeightH1 = l_Other.m_HeightH1
        m_BeamBotWidth = l_Other.m_BeamBotWidth
        m_BeamBotDepth = l_Other.m_BeamBotDepth
        m_HeightH2 = l_Other.m_HeightH2
        m_BeamTopWidth = l_Other.m_BeamTopWidth
        m_BeamTopDepth = l_Other.m_BeamTopDepth
      End If
    End If
    If l_DoDefault Then
      InitializeDefaultValues()
      m_AngZ = 90.0
      ImageName = "Pylon_H"
      m_PylonType = BridgePylonTypes.HFrame
    End If
  End Sub

  ''' <summary>
  ''' Picks a scale factor from the database length unit and multiplies fixed base sizes: inches in
  ''' the US branch, metres in the metric branch. Example: with USFeet the factor is 1/12, so 804
  ''' becomes 67 and 3204 becomes 267; with Millimeter, 20 becomes 20000. A unit matched by neither
  ''' Case leaves every field unchanged.
  ''' </summary>
  Private Sub InitializeDefaultValues()
    Dim l_ConvF As Double = 1.0
    Select Case xApp.WorkUnits.DBLengthUnit
      Case eLengthUnitType.USFeet, eLengthUnitType.USInch
        If xApp.WorkUnits.DBLengthUnit = eLengthUnitType.USInch Then
          l_ConvF = 1.0
        Else
          l_ConvF = (1.0 / 12.0)
        End If

        m_WidthBot = 804.0 * l_ConvF
        m_WidthTop = 804.0 * l_ConvF

        m_XSWidthBot = 60.0 * l_ConvF
        m_XSDepthBot = 84.0 * l_ConvF
        m_XSWidthTop = 60.0 * l_ConvF
        m_XSDepthTop = 84.0 * l_ConvF

        m_HeightH1 = 804.0 * l_ConvF
        m_BeamBotWidth = 42.0 * l_ConvF
        m_BeamBotDepth = 60.0 * l_ConvF

        m_HeightH2 = 3204.0 * l_ConvF
        m_BeamTopWidth = 42.0 * l_ConvF
        m_BeamTopDepth = 60.0 * l_ConvF

      ' Meter keeps the metre sizes, Centimeter multiplies by 100, and the remaining case,
      ' Millimeter, multiplies by 1000.
      Case eLengthUnitType.Millimeter, eLengthUnitType.Centimeter, eLengthUnitType.Meter
        If xApp.WorkUnits.DBLengthUnit = eLengthUnitType.Meter Then
          l_ConvF = 1.0
        ElseIf xApp.WorkUnits.DBLengthUnit = eLengthUnitType.Centimeter Then
          l_ConvF = 100.0
        Else
          l_ConvF = 1000.0
        End If

        m_WidthBot = 20.0 * l_ConvF
        m_WidthTop = 20.0 * l_ConvF

        m_XSWidthBot = 1.5 * l_ConvF
        m_XSDepthBot = 2.0 * l_ConvF
        m_XSWidthTop = 1.5 * l_ConvF
        m_XSDepthTop = 2.0 * l_ConvF

        m_HeightH1 = 20.0 * l_ConvF
        m_BeamBotWidth = 1.0 * l_ConvF
        m_BeamBotDepth = 1.5 * l_ConvF

        m_HeightH2 = 80.0 * l_ConvF
        m_BeamTopWidth = 1.0 * l_ConvF
        m_BeamTopDepth = 1.5 * l_ConvF
    End Select
  End Sub

  ''' <summary>
  ''' Clones through the copy constructor. A new dimension field must also be added to
  ''' InitializeMeFrom, or clones will not carry it.
  ''' </summary>
  Public Overrides Function Clone() As cModelBase
    Return New cPylonHFrame(Me)
  End Function

  ''' <summary>
  ''' Hidden from the grid like the other dimension properties, since cTabProperties exposes them
  ''' instead. Setting this one also re-anchors the objects that hang on the legs.
  ''' </summary>
  <Browsable(False)>
  Public Property WidthBot() As Double
    Get
      Return m_WidthBot
    End Get
    Set(ByVal value As Double)
      ' The field is stored before the centre lines are rebuilt, because GetRightLegCline and
      ' GetLeftLegCline read m_WidthBot.
      m_WidthBot = value
      ' Foundation 0 sits under the right leg and foundation 1 under the left. Each gets the
      ' bottom point Pt1 of its leg centre line, which depends only on the bottom spacing, the
      ' rotation and the base position.
      If Foundation(0) IsNot Nothing Then
        Dim l_Cline As sLine3D = GetRightLegCline()
        Foundation(0).X0 = l_Cline.Pt1.X
        Foundation(0).Y0 = l_Cline.Pt1.Y
        Foundation(0).Z0 = l_Cline.Pt1.Z
      End If
      If Foundation(1) IsNot Nothing Then
        Dim l_Cline As sLine3D = GetLeftLegCline()
        Foundation(1).X0 = l_Cline.Pt1.X
        Foundation(1).Y0 = l_Cline.Pt1.Y
        Foundation(1).Z0 = l_Cline.Pt1.Z
      End If
      ' Both cables have their vertical lines cleared and rebuilt, right leg first and then left,
      ' because the leg tilt and tip points change with the spacing.
      If MainCable IsNot Nothing Then
        MainCable.ClearVCLines()
        MainCable.AddToVLines(GetRightLegCline())
        MainCable.AddToVLines(GetLeftLegCline())
      End If
      If BackCable IsNot Nothing Then
        BackCable.ClearVCLines()
        BackCable.AddToVLines(GetRightLegCline())
        BackCable.AddToVLines(GetLeftLegCline())
      End If
    End Set
  End Property

  <Browsable(False)>
  Public Property WidthTop() As Double
    Get
      Return m_WidthTop
    End Get
    Set(ByVal value As Double)
      ' Only the cables are refreshed, because the leg bottoms, and so the foundation points, do
      ' not depend on the top spacing.
      m_WidthTop = value
      If MainCable IsNot Nothing Then
        MainCable.ClearVCLines()
        MainCable.AddToVLines(GetRightLegCline())
        MainCable.AddToVLines(GetLeftLegCline())
      End If
      If BackCable IsNot Nothing Then
        BackCable.ClearVCLines()
        BackCable.AddToVLines(GetRightLegCline())
        BackCable.AddToVLines(GetLeftLegCline())
      End If
    End Set
  End Property

  <Browsable(False)>
  Public Property XSWidthBot() As Double
    Get
      Return m_XSWidthBot
    End Get
    Set(ByVal value As Double)
      m_XSWidthBot = value
    End Set
  End Property

  <Browsable(False)>
  Public Property XSDepthBot() As Double
    Get
      Return m_XSDepthBot
    End Get
    Set(ByVal value As Double)
      m_XSDepthBot = value
    End Set
  End Property

  <Browsable(False)>
  Public Property XSWidthTop() As Double
    Get
      Return m_XSWidthTop
    End Get
    Set(ByVal value As Double)
      m_XSWidthTop = value
    End Set
  End Property

  <Browsable(False)>
  Public Property XSDepthTop() As Double
    Get
      Return m_XSDepthTop
    End Get
    Set(ByVal value As Double)
      m_XSDepthTop = value
    End Set
  End Property

  ''' <summary>
  ''' Stored in the inherited m_HeightH1, measured up from the pylon base. The mesh and
  ''' GetFrameObjects place the lower beam at this height.
  ''' </summary>
  <Browsable(False)>
  Public Property BeamBotHeight() As Double
    Get
      Return m_HeightH1
    End Get
    Set(ByVal value As Double)
      m_HeightH1 = value
    End Set
  End Property

  <Browsable(False)>
  Public Property BeamBotWidth() As Double
    Get
      Return m_BeamBotWidth
    End Get
    Set(ByVal value As Double)
      m_BeamBotWidth = value
    End Set
  End Property

  <Browsable(False)>
  Public Property BeamBotDepth() As Double
    Get
      Return m_BeamBotDepth
    End Get
    Set(ByVal value As Double)
      m_BeamBotDepth = value
    End Set
  End Property

  ''' <summary>
  ''' Stored in the inherited m_HeightH2. The mesh and GetFrameObjects place the upper beam at this
  ''' height.
  ''' </summary>
  <Browsable(False)>
  Public Property BeamTopHeight() As Double
    Get
      Return m_HeightH2
    End Get
    Set(ByVal value As Double)
      m_HeightH2 = value
    End Set
  End Property

  <Browsable(False)>
  Public Property BeamTopWidth() As Double
    Get
      Return m_BeamTopWidth
    End Get
    Set(ByVal value As Double)
      m_BeamTopWidth = value
    End Set
  End Property

  <Browsable(False)>
  Public Property BeamTopDepth() As Double
    Get
      Return m_BeamTopDepth
    End Get
    Set(ByVal value As Double)
      m_BeamTopDepth = value
    End Set
  End Property

#Region "IO"

  Protected Overrides Sub ReadSelf(ByVal stream As ZenvoTia.IStreamRead)
    ' The read order must mirror WriteSelf: start tag, version, the dimensions (from version 2),
    ' then the base data.
    If stream Is Nothing Then Throw New cException(cException.eType.InvalidArguments)
    With stream
      .ReadStart()
      Dim l_Version As Integer
      .Read("s_ClassVersion", l_Version)
      ' A version below 1 or above s_ClassVersion is not one this class writes, so reading stops
      ' with CorruptFile.
      If l_Version <= 0 OrElse l_Version > s_ClassVersion Then Throw New cException(cException.eType.CorruptFile)
      ' Version 1 streams carry no dimension block, so these fields keep whatever values the
      ' object held before reading.
      If l_Version >= 2 Then
        .Read("WidthBot", m_WidthBot)
        .Read("WidthTop", m_WidthTop)
        .Read("XSWidthBot", m_XSWidthBot)
        .Read("XSDepthBot", m_XSDepthBot)
        .Read("XSWidthTop", m_XSWidthTop)
        .Read("XSDepthTop", m_XSDepthTop)
        .Read("BeamBotWidth", m_BeamBotWidth)
        .Read("BeamBotDepth", m_BeamBotDepth)
        .Read("BeamTopWidth", m_BeamTopWidth)
        .Read("BeamTopDepth", m_BeamTopDepth)
      End If
      If l_Version <= 2 Then
        MyBase.ReadSelf(stream)
      Else
        Throw New cException(cException.eType.CorruptFile)
      End If
      ' ReadEnd closes the block opened by ReadStart, after the base has consumed its part.
      .ReadEnd()
    End With
  End Sub

  ''' <summary>
  ''' Writes the current version, then all ten spacing and section fields, then the base data,
  ''' inside a block tagged with the runtime type name. The order must stay in step with ReadSelf.
  ''' </summary>
  Protected Overrides Sub WriteSelf(ByVal stream As ZenvoTia.IStreamWrite)
    If stream Is Nothing Then Throw New cException(cException.eType.InvalidArguments)
    stream.WriteStart(Me.GetType.ToString)
    stream.Write("s_ClassVersion", s_ClassVersion)
    stream.Write("WidthBot", m_WidthBot)
    stream.Write("WidthTop", m_WidthTop)
    stream.Write("XSWidthBot", m_XSWidthBot)
    stream.Write("XSDepthBot", m_XSDepthBot)
    stream.Write("XSWidthTop", m_XSWidthTop)
    stream.Write("XSDepthTop", m_XSDepthTop)
    stream.Write("BeamBotWidth", m_BeamBotWidth)
    stream.Write("BeamBotDepth", m_BeamBotDepth)
    stream.Write("BeamTopWidth", m_BeamTopWidth)
    stream.Write("BeamTopDepth", m_BeamTopDepth)
    MyBase.WriteSelf(stream)
    stream.WriteEnd()
  End Sub

#End Region

  ''' <summary>
  ''' Builds the display mesh: two legs, each a polygon section extruded along local Z and tilted by
  ''' equal and opposite angles, plus two horizontal beams. The pieces are grouped under the Pylon
  ''' parent type and coloured by display tag.
  ''' </summary>
  Public Overrides Function GetGeometicMesh(inDS As cDisplaySettings) As cGMEntities
    ' This writes into the caller's MeshPrefs, so the group name stays set after the call returns.
    inDS.MeshPrefs.ParentType = "Pylon" 'Make all parts of the pylon part of the same group.
    'Make body of pylon
    Dim l_Ents As New cGMEntities(0)
    Dim l_HMain As Double = m_HeightHB + m_HeightHA
    Dim l_Pts As sPoint3D() = GetPointsForXSSection(m_XSDepthBot, m_XSWidthBot)
    Dim l_Angle As Double = 0.0
    Dim l_dxPerDz As Double = 1.0
    Dim l_cosA As Double = 1.0
    ' Leg tilt: when the spacings differ by more than 1% of the total height, the angle in radians
    ' is half the difference divided by that height; otherwise the legs stay vertical. Example:
    ' bottom 20, top 16 and height 100 give a difference of 4, above the limit of 1. The angle is
    ' then 0.02, dxPerDz about 0.02, and the leg length 100 times 1/cos(0.02), about 100.02.
    If Math.Abs(m_WidthBot - m_WidthTop) > 0.01 * l_HMain Then
      l_Angle = ((m_WidthBot - m_WidthTop) * 0.5) / l_HMain
      l_dxPerDz = Math.Tan(l_Angle)
      l_cosA = 1.0 / Math.Cos(l_Angle)
    Else
      l_dxPerDz = 0.0
      l_cosA = 1.0
    End If
    ' Two stations, 0 and 1, along the extrusion. The scale is 1 at the bottom and the
    ' top-to-bottom ratio at the top, so the leg section goes from the bottom size to the top
    ' size.
    Dim l_SizeParams As New sExtrudeParams(2, New Double() {0, 1}, New Double() {1, m_XSDepthTop / m_XSDepthBot},
                                           New Double() {1, m_XSWidthTop / m_XSWidthBot}, True)
    ' The extrusion runs up local Z for the sloped leg length, so the tilted leg still reaches the
    ' full height.
    Dim l_xs As New sPolygonXS(l_Pts, New sPoint3D(0, 0, 0), New sPoint3D(0, 0, 0), New sPoint3D(0, 0, l_HMain * l_cosA))
    Dim l_LMesh As cGMEntities = l_xs.GetGlobalMesh(inDS.MeshPrefs, l_SizeParams)
    ' The left leg is tilted by -angle and shifted to -m_WidthBot/2, and the right by +angle and
    ' shifted to +m_WidthBot/2, so the pair are mirror images about the mid line.
    l_LMesh.Transform(sMatrix.RotationY(-l_Angle))
    l_LMesh.Move(-m_WidthBot / 2, 0, 0)

    Dim l_RMesh As cGMEntities = l_xs.GetGlobalMesh(inDS.MeshPrefs, l_SizeParams)
    l_RMesh.Transform(sMatrix.RotationY(l_Angle))
    l_RMesh.Move(m_WidthBot / 2, 0, 0)
    l_LMesh.AssignColor(xApp.DisplaySettings.GetColorForObjectTag(Me, BridgeObjectDisplayTags.Pylon))
    l_RMesh.AssignColor(xApp.DisplaySettings.GetColorForObjectTag(Me, BridgeObjectDisplayTags.Pylon))
    l_Ents.Add(l_LMesh)
    l_Ents.Add(l_RMesh)

    ' Each beam spans between the leg centre lines at its height. A leg moves sideways by dxPerDz
    ' per unit of height, so the span is m_WidthBot minus twice that offset. Continuing the
    ' example, at height 20 the offset is about 0.4, giving a span of about 19.2 that starts near
    ' x = -9.6.
    l_Pts = GetPointsForXSSection(m_BeamBotDepth, m_BeamBotWidth)
    Dim l_xsB1 As New sPolygonXS(l_Pts, New sPoint3D(0, 0, 0), New sPoint3D(0, 0, 0), New sPoint3D(0, 0, m_WidthBot - (2 * l_dxPerDz * m_HeightH1)))
    l_LMesh = l_xsB1.GetLocalMesh(inDS.MeshPrefs)
    ' Rotating by -90 degrees about Y lays the Z extrusion along the local X axis, before it is
    ' moved to its start point at the beam height.
    l_LMesh.Transform(sMatrix.RotationY(-Math.PI / 2.0))
    l_LMesh.Move(-m_WidthBot / 2.0 + (l_dxPerDz * m_HeightH1), 0, m_HeightH1)
    l_LMesh.AssignColor(xApp.DisplaySettings.GetColorForObjectTag(Me, BridgeObjectDisplayTags.Beam))
    l_Ents.Add(l_LMesh)

    ' The upper beam repeats the same construction with the top beam section and m_HeightH2.
    l_Pts = GetPointsForXSSection(m_BeamTopDepth, m_BeamTopWidth)
    Dim l_xsB2 As New sPolygonXS(l_Pts, New sPoint3D(0, 0, 0), New sPoint3D(0, 0, 0), New sPoint3D(0, 0, m_WidthBot - (2 * l_dxPerDz * m_HeightH2)))
    l_LMesh = l_xsB2.GetLocalMesh(inDS.MeshPrefs)
    l_LMesh.Transform(sMatrix.RotationY(-Math.PI / 2.0))
    l_LMesh.Move(-m_WidthBot / 2.0 + (l_dxPerDz * m_HeightH2), 0, m_HeightH2)
    l_LMesh.AssignColor(xApp.DisplaySettings.GetColorForObjectTag(Me, BridgeObjectDisplayTags.Beam))

    l_Ents.Add(l_LMesh)

    'Transform to actual orientation.
    l_Ents.Transform(sMatrix.RotationZ(xApp.DegToRad(m_AngZ)))
    ' Rotation about Z comes before the move, so the pylon turns about its own base centre rather
    ' than the global origin. m_AngZ is in degrees.
    l_Ents.Move(m_X0, m_Y0, m_Z0)
    Return l_Ents
  End Function

  ''' <summary>
  ''' Extends the given bounds by the two ends of a diagonal: the left leg base and the full-height
  ''' point above the right leg base. The diagonal gets the same rotation and move as the geometry.
  ''' </summary>
  Public Overrides Sub UpdateBounds(ByRef inB As sBounds3D)
    Dim l_lc As New sLine3D(New sPoint3D(-m_WidthBot / 2, 0, 0), New sPoint3D(m_WidthBot / 2, 0, m_HeightHA + m_HeightHB))
    l_lc.Transform(sMatrix.RotationZ(xApp.DegToRad(m_AngZ)))
    l_lc.Move(m_X0, m_Y0, m_Z0)
    l_lc.Pt1.UpdateBounds(inB)
    l_lc.Pt2.UpdateBounds(inB)
  End Sub

  ''' <summary>
  ''' Produces the analysis frames in the same local layout as the mesh. The legs -Leg1 and -Leg2
  ''' have different start and end sections, the beams -B1 and -B2 have constant sections, and each
  ''' frame gets a frame property from the model for pylon use.
  ''' </summary>
  Public Overrides Function GetFrameObjects(inOpts As sSAPMeshOptions, inMod As cSapModel) As cSAPFrames
    Dim l_Frames As New cSAPFrames
    Dim l_angle As Double
    Dim l_dxPerDz As Double
    Dim l_cosA As Double
    Dim l_HMain As Double = m_HeightHB + m_HeightHA
    ' Same tilt rule as GetGeometicMesh, so the frames and the display line up.
    If Math.Abs(m_WidthBot - m_WidthTop) > 0.01 * l_HMain Then
      l_angle = ((m_WidthBot - m_WidthTop) * 0.5) / l_HMain
      l_dxPerDz = Math.Tan(l_angle)
      l_cosA = 1.0 / Math.Cos(l_angle)
    Else
      l_dxPerDz = 0.0
      l_cosA = 1.0
    End If

    ' Leg1 is built vertical with the sloped length, then tilted by -angle and shifted to
    ' -m_WidthBot/2. This matches the left mesh leg and GetLeftLegCline.
    Dim l_Frame As New cSAPFrame
    With l_Frame
      .Name = Name & "-Leg1"
      .Pt1 = New cSAPPoint(0, 0, 0)
      .Pt2 = New cSAPPoint(0, 0, l_HMain * l_cosA)
      .StartXs = GetSAPLineSection(Name & "-XS1", m_XSDepthBot, m_XSWidthBot)
      .EndXs = GetSAPLineSection(Name & "-XS1", m_XSDepthTop, m_XSWidthTop)
      .FrameProp = inMod.GetFrameProperty(eStandardMatUsage.Pylon, .StartXs, .EndXs)
    End With
    l_Frame.Transform(sMatrix.RotationY(-l_angle))
    l_Frame.Move(-m_WidthBot / 2, 0, 0)
    l_Frames.Add(l_Frame)

    ' Leg2 mirrors Leg1 with +angle at +m_WidthBot/2, matching GetRightLegCline.
    l_Frame = New cSAPFrame
    With l_Frame
      .Name = Name & "-Leg2"
      .Pt1 = New cSAPPoint(0, 0, 0)
      .Pt2 = New cSAPPoint(0, 0, l_HMain * l_cosA)
      .StartXs = New cFrameSection(Name & "-XS1", eStandardMatUsage.Pylon, m_XSDepthBot, m_XSWidthBot)
      .EndXs = New cFrameSection(Name & "-XS1", eStandardMatUsage.Pylon, m_XSDepthTop, m_XSWidthTop)
      .FrameProp = inMod.GetFrameProperty(eStandardMatUsage.Pylon, .StartXs, .EndXs)
    End With
    l_Frame.Transform(sMatrix.RotationY(l_angle))
    l_Frame.Move(m_WidthBot / 2, 0, 0)
    l_Frames.Add(l_Frame)

    ' Beam end points are laid out from x = 0 to m_WidthBot, inset by the leg offset at the beam
    ' height, then shifted by -m_WidthBot/2 so they meet the leg centre lines. Example: width 20,
    ' dxPerDz 0.02 and height 20 give ends at 0.4 and 19.6, and after the shift -9.6 and 9.6.
    l_Frame = New cSAPFrame
    With l_Frame
      .Name = Name & "-B1"
      .Pt1 = New cSAPPoint(l_dxPerDz * m_HeightH1, 0, m_HeightH1)
      .Pt2 = New cSAPPoint(m_WidthBot - l_dxPerDz * m_HeightH1, 0, m_HeightH1)
      .StartXs = New cFrameSection(Name & "-B1", eStandardMatUsage.Pylon, m_BeamBotDepth, m_BeamBotWidth)
      ' The end section is the same object as the start section, so the beam is prismatic.
      .EndXs = .StartXs
      .FrameProp = inMod.GetFrameProperty(eStandardMatUsage.Pylon, .StartXs, .EndXs)
    End With
    l_Frame.Move(-m_WidthBot / 2, 0, 0)
    l_Frames.Add(l_Frame)

    l_Frame = New cSAPFrame
    With l_Frame
      .Name = Name & "-B2"
      .Pt1 = New cSAPPoint(l_dxPerDz * m_HeightH2, 0, m_HeightH2)
      .Pt2 = New cSAPPoint(m_WidthBot - l_dxPerDz * m_HeightH2, 0, m_HeightH2)
      .StartXs = New cFrameSection(Name & "-B2", eStandardMatUsage.Pylon, m_BeamTopDepth, m_BeamTopWidth)
      .EndXs = .StartXs
      .FrameProp = inMod.GetFrameProperty(eStandardMatUsage.Pylon, .StartXs, .EndXs)
    End With
    l_Frame.Move(-m_WidthBot / 2, 0, 0)
    l_Frames.Add(l_Frame)

    'Transform to actual configuration and orientation.
    For Idx As Integer = 0 To l_Frames.Count - 1
      ' Each frame is rotated about Z before it is moved, the same order as the mesh, so the
      ' analysis and display geometry coincide.
      l_Frames.Item(Idx).Transform(sMatrix.RotationZ(xApp.DegToRad(m_AngZ)))
      l_Frames.Item(Idx).Move(m_X0, m_Y0, m_Z0)
    Next Idx
    Return l_Frames
  End Function

  ''' <summary>
  ''' Cline of the right leg of the H-frame pylon
  ''' </summary>
  ''' <remarks>Used in composition into the cable and foundation.</remarks>
  Public Function GetRightLegCline() As sLine3D
    Dim l_Angle As Double
    Dim l_dxPerDz As Double
    Dim l_HMain As Double = m_HeightHB + m_HeightHA
    Dim l_cosA As Double
    ' When the spacings are nearly equal, l_Angle keeps its default of zero, so the rotation below
    ' does nothing and the line stays vertical.
    If Math.Abs(m_WidthBot - m_WidthTop) > 0.01 * l_HMain Then
      l_Angle = ((m_WidthBot - m_WidthTop) * 0.5) / l_HMain
      l_dxPerDz = 1.0 / Math.Tan(l_Angle)
      l_cosA = 1.0 / Math.Cos(l_Angle)
    Else
      l_cosA = 1.0
    End If
    ' The line runs from the base Pt1 up the sloped leg length. Tilting it by +angle and shifting
    ' it to +m_WidthBot/2 puts it on the right leg, and its Pt1 is the point the WidthBot setter
    ' gives foundation 0.
    Dim l_cline As New sLine3D(0, 0, 0, 0, 0, l_HMain * l_cosA)
    l_cline.Transform(sMatrix.RotationY(l_Angle))
    l_cline.Move(m_WidthBot / 2.0, 0, 0)
    l_cline.Transform(sMatrix.RotationZ(xApp.DegToRad(m_AngZ)))
    l_cline.Move(m_X0, m_Y0, m_Z0)
    Return l_cline
  End Function

  ''' <summary>
  ''' Cline of the left leg of the H-frame pylon
  ''' </summary>
  ''' <remarks>Used in composition into the cable and foundation.</remarks>
  Public Function GetLeftLegCline() As sLine3D
    Dim l_Angle As Double
    Dim l_dxPerDz As Double
    Dim l_HMain As Double = m_HeightHB + m_HeightHA
    Dim l_cosA As Double
    If Math.Abs(m_WidthBot - m_WidthTop) > 0.01 * l_HMain Then
      l_Angle = ((m_WidthBot - m_WidthTop) * 0.5) / l_HMain
      l_dxPerDz = 1.0 / Math.Tan(l_Angle)
      l_cosA = 1.0 / Math.Cos(l_Angle)
    Else
      l_cosA = 1.0
    End If
    ' Mirrors GetRightLegCline with -angle at -m_WidthBot/2. Its Pt1 becomes foundation 1's
    ' position, and l_Angle likewise stays zero for nearly equal spacings.
    Dim l_Cline As New sLine3D(0, 0, 0, 0, 0, l_HMain * l_cosA)
    l_Cline.Transform(sMatrix.RotationY(-l_Angle))
    l_Cline.Move(-m_WidthBot / 2, 0, 0)
    l_Cline.Transform(sMatrix.RotationZ(xApp.DegToRad(m_AngZ)))
    l_Cline.Move(m_X0, m_Y0, m_Z0)
    Return l_Cline
  End Function

  ''' <summary>
  ''' Mid line of the pylon in its final position.
  ''' </summary>
  Public Function GetMidCline() As sLine3D
    ' A vertical line is unchanged by rotation about Z, so only the move to the base point is
    ' needed.
    Dim l_Cline As New sLine3D(0, 0, 0, 0, 0, m_HeightHB + m_HeightHA)
    l_Cline.Move(m_X0, m_Y0, m_Z0)
    Return l_Cline
  End Function

#Region "Special support for properties window"

  ''' <summary>
  ''' Grid sorter for the pylon object itself. It sets an empty explicit order.
  ''' </summary>
  Public Class PropertyNameSorter
    Inherits cPropertyNameSorterBase

    Public Sub New()
      SortOrder = New String() {}
    End Sub
  End Class

  ''' <summary>
  ''' MyType ties description lookups made through this attribute to cPylonHFrame.
  ''' </summary>
  Public Class cDescriptionAttribute
    Inherits cDescriptionAttributeBase
    Public Sub New(ByVal Description As String)
      MyBase.New(Description)
    End Sub
    Protected Overrides ReadOnly Property MyType() As Type
      Get
        Return GetType(cPylonHFrame)
      End Get
    End Property
  End Class

  ''' <summary>
  ''' Description resolves the category text through cI18N.GT, keyed by the category and the full
  ''' name of cPylonHFrame.
  ''' </summary>
  Public Class cCategoryAttribute
    Inherits cCategoryAttributeBase
    Public Sub New(ByVal CategoryData As String)
      MyBase.New(CategoryData)
    End Sub
    Protected Overrides ReadOnly Property MyType() As Type
      Get
        Return GetType(cPylonHFrame)
      End Get
    End Property
    Public ReadOnly Property Description() As String
      Get
        Return cI18N.GT(MyBase.Category, MyType.FullName)
      End Get
    End Property
  End Class

  ''' <summary>
  ''' MyType ties display-name lookups made through this attribute to cPylonHFrame.
  ''' </summary>
  Public Class cDisplayNameAttribute
    Inherits cDisplayNameAttributeBase
    Public Sub New(ByVal DisplayText As String)
      MyBase.New(DisplayText)
    End Sub
    Protected Overrides ReadOnly Property MyType() As Type
      Get
        Return GetType(cPylonHFrame)
      End Get
    End Property
  End Class

  ''' <summary>
  ''' Passes the user-table field settings to the base and ties them to cPylonHFrame through MyType.
  ''' </summary>
  Public Class cUserTableAttribute
    Inherits cUserTableAttributeBase
    Public Sub New(ByVal DefaultUserFieldName As String, ByVal ShowField As Boolean, Optional ByVal RepeatFieldAtTableBreaks As Boolean = False)
      MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
    End Sub
    Protected Overrides ReadOnly Property MyType() As Type
      Get
        Return GetType(cPylonHFrame)
      End Get
    End Property
  End Class

#End Region

  ''' <summary>
  ''' Property-grid proxy that shows the pylon's dimensions in one tab. Each property reads and
  ''' writes through Parent, so edits go straight to the pylon's setters, including the re-anchoring
  ''' done by WidthBot and WidthTop.
  ''' </summary>
  <TypeConverter(GetType(cTabProperties.PropertyNameSorter))>
  Private Class cTabProperties
    Inherits cSubProperyObject

    ''' <summary>
    ''' Category strings that group the grid rows; the cCategory attributes below take these
    ''' constants.
    ''' </summary>
    Protected Const CategoryGeneral As String = "General\5"
    Protected Const CategoryGeometry As String = "Geometry\4"
    Protected Const CategoryLegSize As String = "Leg Size, X1\3"
    Protected Const CategoryLowerBeam As String = "Lower Beam, X2\2"
    Protected Const CategoryUpperBeam As String = "Upper Beam, X3\1"

    Private _Parent As cPylonHFrame
    <Browsable(False)> Public Property Parent() As cPylonHFrame
      Get
        Return _Parent
      End Get
      Set(ByVal value As cPylonHFrame)
        _Parent = value
      End Set
    End Property

    ''' <summary>
    ''' Parent is set first because every property getter and setter here dereferences it.
    ''' </summary>
    Public Sub New(inObj As cPylonHFrame, inCap As String)
      Parent = inObj
      Caption = inCap
      UpdateBrowsableProperties()
    End Sub

    ''' <summary>
    ''' Hidden from the grid but still forwarding to the pylon's display colour.
    ''' </summary>
    <Browsable(False), [ReadOnly](False), cCategory(CategoryGeneral),
    cDisplayName("Color"),
    cDescription("Display Color.")>
    Public Property DisplayColor() As Color
      Get
        Return Parent.DisplayColor
      End Get
      Set(value As Color)
        Parent.DisplayColor = value
      End Set
    End Property
    ''' <summary>
    ''' Every ShouldSerialize method here returns False. By the PropertyGrid convention this shows
    ''' values as unmodified and keeps them out of designer serialization.
    ''' </summary>
    Private Function ShouldSerializeDisplayColor() As Boolean
      Return False
    End Function

    ''' <summary>
    ''' Shown read-only, so the grid displays the type without letting it be changed there.
    ''' </summary>
    <Browsable(True), [ReadOnly](True), cCategory(CategoryGeneral),
    cDisplayName("Pylon Type"),
    cDescription("Type of the pylon."), TypeConverter(GetType(cEnumTypeConverter))>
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
    ''' HeightAboveDeck is an inherited pylon property, entered through the calculator editor like
    ''' the other dimensions.
    ''' </summary>
    <Browsable(True), [ReadOnly](False), cCategory(CategoryGeometry),
    cDisplayName("Height Above Deck, Hp"),
    cDescription("Height of the pylon from the top of the deck to the tip."),
    Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)),
    TypeConverter(GetType(cGlobalConverter))>
    Public Property HeightAboveDeck() As Double
      Get
        Return Parent.HeightAboveDeck
      End Get
      Set(value As Double)
        Parent.HeightAboveDeck = value
      End Set
    End Property
    Private Function ShouldSerializeHeightAboveDeck() As Boolean
      Return False
    End Function

    ''' <summary>
    ''' Writing here runs the pylon's WidthBot setter, which moves both foundations and rebuilds the
    ''' cable lines.
    ''' </summary>
    <Browsable(True), [ReadOnly](False), cCategory(CategoryGeometry),
    cDisplayName("Leg Spacing at Bottom, W1"),
    cDescription("Spacing of the legs at bottom of the pylon (c/c)."),
    Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)),
    TypeConverter(GetType(cGlobalConverter))>
    Public Property WidthBot() As Double
      Get
        Return Parent.WidthBot
      End Get
      Set(value As Double)
        Parent.WidthBot = value
      End Set
    End Property
    Private Function ShouldSerializeWidthBot() As Boolean
      Return False
    End Function


    ''' <summary>
    ''' Writing here runs the WidthTop setter, which rebuilds only the cable lines.
    ''' </summary>
    <Browsable(True), [ReadOnly](False), cCategory(CategoryGeometry),
    cDisplayName("Leg Spacing at Top, W2"),
    cDescription("Spacing of the legs at top of the pylon (c/c)."),
    Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)),
    TypeConverter(GetType(cGlobalConverter))>
    Public Property WidthTop() As Double
      Get
        Return Parent.WidthTop
      End Get
      Set(value As Double)
        Parent.WidthTop = value
      End Set
    End Property
    Private Function ShouldSerializeWidthTop() As Boolean
      Return False
    End Function
#Region "Leg X1"

    ''' <summary>
    ''' The leg and beam section properties only store values. New sizes appear the next time the
    ''' mesh or the frames are generated.
    ''' </summary>
    <Browsable(True), [ReadOnly](False), cCategory(CategoryLegSize),
    cDisplayName("Bot. Section Width, B1"),
    cDescription("Total section width along local axis-2, at the bottom of the leg (along bridge axis)."),
    Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)),
    TypeConverter(GetType(cGlobalConverter))>
    Public Property XSWidthBot() As Double
      Get
        Return Parent.XSWidthBot
      End Get
      Set(value As Double)
        Parent.XSWidthBot = value
      End Set
    End Property
    Private Function ShouldSerializeXSWidthBot() As Boolean
      Return False
    End Function

    <Browsable(True), [ReadOnly](False), cCategory(CategoryLegSize),
    cDisplayName("Bod. Section Depth, D1"),
    cDescription("Total section depth along local axis-3, at the bottom of the leg (normal to bridge axis)."),
    Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)),
    TypeConverter(GetType(cGlobalConverter))>
    Public Property XSDepthBot() As Double
      Get
        Return Parent.XSDepthBot
      End Get
      Set(value As Double)
        Parent.XSDepthBot = value
      End Set
    End Property
    Private Function ShouldSerializeXSDepthBot() As Boolean
      Return False
    End Function

    <Browsable(True), [ReadOnly](False), cCategory(CategoryLegSize),
    cDisplayName("Top Section Width, B2"),
    cDescription("Total section width along local axis-2, at the top of the leg (along bridge axis)."),
    Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)),
    TypeConverter(GetType(cGlobalConverter))>
    Public Property XSWidthTop() As Double
      Get
        Return Parent.XSWidthTop
      End Get
      Set(value As Double)
        Parent.XSWidthTop = value
      End Set
    End Property
    Private Function ShouldSerializeXSWidthTop() As Boolean
      Return False
    End Function

    <Browsable(True), [ReadOnly](False), cCategory(CategoryLegSize),
    cDisplayName("Top Section Depth, D2"),
    cDescription("Total section depth along local axis-3, at the top of the leg (normal to bridge axis)."),
    Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)),
    TypeConverter(GetType(cGlobalConverter))>
    Public Property XSDepthTop() As Double
      Get
        Return Parent.XSDepthTop
      End Get
      Set(value As Double)
        Parent.XSDepthTop = value
      End Set
    End Property
    Private Function ShouldSerializeXSDepthTop() As Boolean
      Return False
    End Function
#End Region
#Region "Beam X2"

    ''' <summary>
    ''' The labels H2 and H1 belong to the lower and upper beams respectively. Both heights are
    ''' measured from the same base.
    ''' </summary>
    <Browsable(True), [ReadOnly](False), cCategory(CategoryLowerBeam),
    cDisplayName("Beam Height, H2"),
    cDescription("Height of the beam center line from top of the foundation."),
    Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)),
    TypeConverter(GetType(cGlobalConverter))>
    Public Property BeamBotHeight() As Double
      Get
        Return Parent.BeamBotHeight
      End Get
      Set(value As Double)
        Parent.BeamBotHeight = value
      End Set
    End Property
    Private Function ShouldSerializeBeamBotHeight() As Boolean
      Return False
    End Function

    <Browsable(True), [ReadOnly](False), cCategory(CategoryLowerBeam),
    cDisplayName("Section Width, B"),
    cDescription("Total section width along pylon local axis-3 (along bridge axis)."),
    Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)),
    TypeConverter(GetType(cGlobalConverter))>
    Public Property BeamBotWidth() As Double
      Get
        Return Parent.BeamBotWidth
      End Get
      Set(value As Double)
        Parent.BeamBotWidth = value
      End Set
    End Property
    Private Function ShouldSerializeBeamBotWidth() As Boolean
      Return False
    End Function

    <Browsable(True), [ReadOnly](False), cCategory(CategoryLowerBeam),
    cDisplayName("Section Depth, D"),
    cDescription("Total section depth along pylon local axis-1 (along pylon height)."),
    Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)),
    TypeConverter(GetType(cGlobalConverter))>
    Public Property BeamBotDepth() As Double
      Get
        Return Parent.BeamBotDepth
      End Get
      Set(value As Double)
        Parent.BeamBotDepth = value
      End Set
    End Property
    Private Function ShouldSerializeBeamBotDepth() As Boolean
      Return False
    End Function


    <Browsable(True), [ReadOnly](False), cCategory(CategoryUpperBeam),
    cDisplayName("Beam Height, H1"),
    cDescription("Height of the beam center line from top of the foundation."),
    Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)),
    TypeConverter(GetType(cGlobalConverter))>
    Public Property BeamTopHeight() As Double
      Get
        Return Parent.BeamTopHeight
      End Get
      Set(value As Double)
        Parent.BeamTopHeight = value
      End Set
    End Property
    Private Function ShouldSerializeBeamTopHeight() As Boolean
      Return False
    End Function

    <Browsable(True), [ReadOnly](False), cCategory(CategoryUpperBeam),
    cDisplayName("Section Width, B"),
    cDescription("Total section width along local axis-3 (along bridge axis)."),
    Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)),
    TypeConverter(GetType(cGlobalConverter))>
    Public Property BeamTopWidth() As Double
      Get
        Return Parent.BeamTopWidth
      End Get
      Set(value As Double)
        Parent.BeamTopWidth = value
      End Set
    End Property
    Private Function ShouldSerializeBeamTopWidth() As Boolean
      Return False
    End Function

    <Browsable(True), [ReadOnly](False), cCategory(CategoryUpperBeam),
    cDisplayName("Section Depth, D"),
    cDescription("Total section depth along local axis-1 of the pylon (along pylon height)."),
    Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)),
    TypeConverter(GetType(cGlobalConverter))>
    Public Property BeamTopDepth() As Double
      Get
        Return Parent.BeamTopDepth
      End Get
      Set(value As Double)
        Parent.BeamTopDepth = value
      End Set
    End Property
    Private Function ShouldSerializeBeamTopDepth() As Boolean
      Return False
    End Function

#End Region
    ''' <summary>
    ''' Only calls the base implementation. This is the place to hide or show rows for this tab.
    ''' </summary>
    Friend Overrides Sub UpdateBrowsableProperties()
      MyBase.UpdateBrowsableProperties()
    End Sub

#Region "Special support for PropertyGrid"

    ''' <summary>
    ''' Because this nested class is closer in scope, cDisplayName inside cTabProperties resolves
    ''' here and keys display names to cTabProperties. cCategory and cDescription resolve to the
    ''' outer classes, keyed to cPylonHFrame.
    ''' </summary>
    Public Class cDisplayNameAttribute
      Inherits cDisplayNameAttributeBase
      Public Sub New(ByVal DisplayText As String)
        MyBase.New(DisplayText)
      End Sub
      Protected Overrides ReadOnly Property MyType() As Type
        Get
          Return GetType(cPylonHFrame.cTabProperties)
        End Get
      End Property
    End Class


    ''' <summary>
    ''' Fixes the row order in the tab: colour and type, the geometry rows, the leg sections, then
    ''' the lower and upper beams. The lambdas name each property without string literals.
    ''' </summary>
    Public Class PropertyNameSorter
      Inherits cPropertyNameSorterBase

      Public Sub New()
        SortOrder = New String() {
          GetPropertyName(Function(Obj As cPylonHFrame.cTabProperties) Obj.DisplayColor),
          GetPropertyName(Function(Obj As cPylonHFrame.cTabProperties) Obj.PylonType),
          GetPropertyName(Function(Obj As cPylonHFrame.cTabProperties) Obj.HeightAboveDeck),
          GetPropertyName(Function(Obj As cPylonHFrame.cTabProperties) Obj.WidthBot),
          GetPropertyName(Function(Obj As cPylonHFrame.cTabProperties) Obj.WidthTop),
          GetPropertyName(Function(Obj As cPylonHFrame.cTabProperties) Obj.XSWidthBot),
          GetPropertyName(Function(Obj As cPylonHFrame.cTabProperties) Obj.XSDepthBot),
          GetPropertyName(Function(Obj As cPylonHFrame.cTabProperties) Obj.XSWidthTop),
          GetPropertyName(Function(Obj As cPylonHFrame.cTabProperties) Obj.XSDepthTop),
          GetPropertyName(Function(Obj As cPylonHFrame.cTabProperties) Obj.BeamBotHeight),
          GetPropertyName(Function(Obj As cPylonHFrame.cTabProperties) Obj.BeamBotWidth),
          GetPropertyName(Function(Obj As cPylonHFrame.cTabProperties) Obj.BeamBotDepth),
          GetPropertyName(Function(Obj As cPylonHFrame.cTabProperties) Obj.BeamTopHeight),
          GetPropertyName(Function(Obj As cPylonHFrame.cTabProperties) Obj.BeamTopWidth),
          GetPropertyName(Function(Obj As cPylonHFrame.cTabProperties) Obj.BeamTopDepth)
        }
      End Sub
    End Class
#End Region

  End Class

  ''' <summary>
  ''' Each read builds a new tab proxy around this pylon, so no proxy state is kept between reads.
  ''' Assigned values are ignored.
  ''' </summary>
  <Browsable(False)>
  Public Overrides Property SubPropertyObjects() As List(Of cSubProperyObject)
    Get
      Dim l_Properties As New List(Of cSubProperyObject)
      l_Properties.Add(New cTabProperties(Me, "Properties"))
      Return l_Properties
    End Get
    Set(value As List(Of cSubProperyObject))
    End Set
  End Property

End Class
