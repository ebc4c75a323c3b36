' Defines a template component for a rectangular plate joined by a round pipe that meets it at an
' adjustable angle, and builds its shell mesh. Dimensions live in private fields whose setters
' reject values that break the geometry, leaving the old value in place. The fields are filled
' either from scaled defaults or from a source copy, and they are streamed after the base data.
' GetLocalMesh reads them to assemble the plate patch, the surrounding deck, an optional hole cap
' and a two-part pipe, then records one end plane. A nested property tab forwards every grid edit
' to these same properties, so the setter rules apply there too.
Imports System.ComponentModel
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil


<TypeConverter(GetType(cConnectionPipeRectPlate.PropertyNameSorter))>
<cClassID("5f1e43dc-89ee-469a-bc5d-28b003650f01")>
Public Class cConnectionPipeRectPlate
  Inherits cTemplateComponent
#Region "Construction"

  ''' <summary>
  ''' Written by WriteSelf and used by ReadSelf as the highest version it accepts; raise it when
  ''' fields are added, and keep the older read cases.
  ''' </summary>
  Private Const s_ClassVersion As Integer = 2

  ''' <summary>
  ''' Parameterless construction always runs initialization, through the Boolean overload with True.
  ''' </summary>
  Public Sub New()
    Me.New(True)
  End Sub
  ''' <summary>
  ''' The base is built with False so initialization is deferred; Initialize is called here only
  ''' when DoInitialize is True.
  ''' </summary>
  Public Sub New(ByVal DoInitialize As Boolean)
    MyBase.New(False)
    If DoInitialize Then
      MyBase.Initialize()
    End If
  End Sub
  ''' <summary>
  ''' Copy constructor; the base is not initialized, and InitializeMeFrom copies state from value
  ''' instead.
  ''' </summary>
  Public Sub New(ByVal value As cConnectionPipeRectPlate)
    MyBase.New(False)
    InitializeMeFrom(value)
  End Sub
  ''' <summary>
  ''' After the base copy, the plate and pipe fields come from inValue when it is the same type;
  ''' otherwise they are set to defaults.
  ''' </summary>
  Protected Overrides Sub InitializeMeFrom(ByVal inValue As ZENLELIX.ZenvoTia.cModelBase)
    MyBase.InitializeMeFrom(inValue)
    ' DoInit stays True when inValue is Nothing or a different model type, so those cases get
    ' defaults rather than an exception.
    Dim DoInit As Boolean = True
    If inValue IsNot Nothing Then
      Dim src As cConnectionPipeRectPlate = TryCast(inValue, cConnectionPipeRectPlate)
      If src IsNot Nothing Then
        DoInit = False
        m_PlateWidth = src.m_PlateWidth
        m_PlateHeight = src.m_PlateHeight
        m_PlateThickness = src.m_PlateThickness
        m_PipeDia = src.m_PipeDia
        m_PipeLen = src.m_PipeLen
        m_PipeThickness = src.m_PipeThickness
        m_Angle = src.m_Angle
      End If
    End If
    If DoInit Then
      DirectCast(Me, cModelNamed).Name = eComponentConnections.ConnectionPipeRectPlate.ToString
      m_Image = eComponentConnections.ConnectionPipeRectPlate.ToString
      ' Defaults scale with xApp.ApproxLFactor; with a factor of 1 the plate is 32 x 24 x 1.6, and
      ' the pipe is 12 across, 24 long, with a 0.4 wall.
      m_PlateWidth = 32 * xApp.ApproxLFactor
      m_PlateHeight = 24 * xApp.ApproxLFactor
      m_PlateThickness = 1.6 * xApp.ApproxLFactor
      m_PipeDia = 12 * xApp.ApproxLFactor
      m_PipeLen = 24 * xApp.ApproxLFactor
      m_PipeThickness = 0.4 * xApp.ApproxLFactor
      m_Angle = 90
      ' With those defaults, EndThickness and ThickenedLength are 0.8 and MeshSizeLong is 2.4,
      ' which is 10% of the pipe length as the grid description states.
      m_EndThickness = 2 * m_PipeThickness
      m_ThickenedLength = 2 * m_PipeThickness
      m_MeshSizeLong = m_PipeLen * 0.1
      m_Category = eComponentCategories.Connections
    End If
  End Sub
  ''' <summary>
  ''' Delegates to the copy constructor, so a clone gets the field values through InitializeMeFrom.
  ''' </summary>
  Public Overrides Function Clone() As ZENLELIX.ZenvoTia.cModelBase
    Return New cConnectionPipeRectPlate(Me)
  End Function

#End Region

#Region "Properties"

  <Browsable(False)>
  Public Property PlateWidth As Double
    Get
      Return m_PlateWidth
    End Get
    Set(value As Double)
      ' The plate must stay wider than the pipe diameter; a smaller or equal value is ignored
      ' without an error.
      If value > m_PipeDia Then
        m_PlateWidth = value
      End If
    End Set
  End Property
  Private m_PlateWidth As Double

  <Browsable(False)>
  Public Property PlateHeight As Double
    Get
      Return m_PlateHeight
    End Get
    Set(value As Double)
      ' Same rule as PlateWidth: the height must exceed the pipe diameter, otherwise the call does
      ' nothing.
      If value > m_PipeDia Then
        m_PlateHeight = value
      End If
    End Set
  End Property
  Private m_PlateHeight As Double

  <Browsable(False)>
  Public Property PlateThickness As Double
    Get
      Return m_PlateThickness
    End Get
    Set(value As Double)
      ' The only dimension setter with no range check.
      m_PlateThickness = value
    End Set
  End Property
  Private m_PlateThickness As Double

  <Browsable(False)>
  Public Property PipeDia As Double
    Get
      Return m_PipeDia
    End Get
    Set(value As Double)
      ' A new diameter must fit inside both plate sides and leave room for two wall thicknesses;
      ' failing values are ignored.
      If value < m_PlateHeight AndAlso value < m_PlateWidth AndAlso value > m_PipeThickness * 2 Then
        ' The angle is rounded to an Integer so the Select Case ranges can match.
        Dim SlicedAngle As Integer = m_Angle
        Select Case SlicedAngle
          Case 10 To 80, 100 To 170
            ' For slanted angles, yy is the axial reach of half the diameter; at 45 degrees and a
            ' diameter of 12, yy is 6, so the current pipe length must exceed 7.2.
            Dim yy As Double = (value * 0.5) / Math.Abs(Math.Tan(DegToRad(SlicedAngle)))
            If m_PipeLen > 1.2 * yy Then
              m_PipeDia = value
            End If
          ' Near-perpendicular angles (81 to 99 after rounding) and angles outside 10 to 170 skip
          ' the length check.
          Case Else
            m_PipeDia = value
        End Select
      End If
    End Set
  End Property
  Private m_PipeDia As Double

  <Browsable(False)>
  Public Property PipeLen As Double
    Get
      Return m_PipeLen
    End Get
    Set(value As Double)
      ' The length must exceed 1.2 times yy at slanted angles; at 30 degrees and a diameter of 12,
      ' yy is 6 / 0.577, about 10.4, so the length must exceed about 12.5.
      Dim SlicedAngle As Integer = m_Angle
      Select Case SlicedAngle
        Case 10 To 80, 100 To 170
          Dim yy As Double = (m_PipeDia * 0.5) / Math.Abs(Math.Tan(DegToRad(m_Angle)))
          If value > 1.2 * yy Then
            m_PipeLen = value
          End If
        Case Else
          m_PipeLen = value
      End Select
    End Set
  End Property
  Private m_PipeLen As Double

  <Browsable(False)>
  Public Property PipeThickness As Double
    Get
      Return m_PipeThickness
    End Get
    Set(value As Double)
      ' The wall must be thinner than the radius; this mirrors the PipeDia check against twice the
      ' thickness.
      If value < m_PipeDia / 2 Then
        m_PipeThickness = value
      End If
    End Set
  End Property
  Private m_PipeThickness As Double

  <Browsable(False)>
  Public Property Angle As Double
    Get
      Return m_Angle
    End Get
    Set(value As Double)
      ' Only 30 to 150 inclusive is accepted here, so the 10 and 170 bounds below are never
      ' reached from this setter.
      If value >= 30 And value <= 150 Then
        ' CInt rounds, so 80.4 falls in the slanted case and 80.6 falls in Case Else, where no
        ' length check applies.
        Dim SlicedAngle As Integer = CInt(value)
        Dim yy As Double
        Select Case SlicedAngle
          Case 10 To 80, 100 To 170
            yy = (m_PipeDia * 0.5) / Math.Abs(Math.Tan(DegToRad(SlicedAngle)))
            ' The new angle is kept only if the current pipe length still exceeds 1.2 times the
            ' reach at that angle.
            If m_PipeLen > 1.2 * yy Then
              m_Angle = value
            End If
          Case Else
            m_Angle = value
        End Select
      End If
    End Set
  End Property
  Private m_Angle As Double

#End Region

#Region "Reading and Writing"

  Protected Overrides Sub ReadSelf(ByVal stream As ZENLELIX.ZenvoTia.IStreamRead)
    ' Reading needs a stream; Nothing raises a NullStreamError instead of a null reference
    ' failure.
    If stream Is Nothing Then
      Throw New cException(cException.eType.NullStreamError)
    End If
    With stream
      .ReadStart()
      Dim ver As Integer
      .Read("s_ClassVersion", ver)
      ' Zero, negative or newer versions than this class writes are rejected before any data is
      ' consumed.
      If (ver <= 0) OrElse (ver > s_ClassVersion) Then
        Throw New cException(cException.eType.VersionError)
      End If
      ' Keep the existing cases when a version is added so older streams still load. Version 2
      ' adds the plate and pipe fields after the base data.
      Select Case ver
        ' Version 1 streams carry only base data, so the plate and pipe fields keep the values
        ' they held before the read.
        Case 1
          MyBase.ReadSelf(stream)
        Case 2
          MyBase.ReadSelf(stream)
          .Read("PlateWidth", m_PlateWidth) : .Read("PlateHeight", m_PlateHeight) : .Read("PlateThickness", m_PlateThickness)
          .Read("PipeDia", m_PipeDia) : .Read("PipeLen", m_PipeLen) : .Read("PipeThickness", m_PipeThickness) : .Read("Angle", m_Angle)
        Case Else
          Throw New cException(cException.eType.VersionError)
      End Select
      .ReadEnd()
    End With
  End Sub
  Protected Overrides Sub WriteSelf(ByVal stream As ZENLELIX.ZenvoTia.IStreamWrite)
    If stream Is Nothing Then
      Throw New cException(cException.eType.NullStreamError)
    End If
    ' The write order is type name, version, base data, then the plate and pipe fields. It must
    ' match the read order in ReadSelf.
    stream.WriteStart(Me.GetType.ToString)
    ' The current version is always written, so saved data always uses the version 2 layout.
    stream.Write("s_ClassVersion", s_ClassVersion)
    With stream
      MyBase.WriteSelf(stream)
      .Write("PlateWidth", m_PlateWidth) : .Write("PlateHeight", m_PlateHeight) : .Write("PlateThickness", m_PlateThickness)
      .Write("PipeDia", m_PipeDia) : .Write("PipeLen", m_PipeLen) : .Write("PipeThickness", m_PipeThickness) : .Write("Angle", m_Angle)
      .WriteEnd()
    End With
  End Sub

#End Region

#Region "Meshing"

  Protected Overrides Function GetLocalMesh() As ZENLELIX.NAUtil.Gr3D.cGMEntities

    ' MeshList gathers each sub mesh in turn and is the function's result; SubMesh is reassigned
    ' for each piece.
    Dim MeshList As Gr3D.cGMEntities = New Gr3D.cGMEntities
    Dim SubMesh As Gr3D.cGMEntities = New Gr3D.cGMEntities

    Dim HolePtArea(0) As udtPointAreaList
    ' The clamp writes back into m_Angle, so a stored angle outside 20 to 160 is changed as a side
    ' effect of meshing.
    If m_Angle < 20 Then
      m_Angle = 20
    End If
    If m_Angle > 160 Then
      m_Angle = 160
    End If
    Dim ElevateDeck As Boolean = False
    ' Obtuse angles are meshed as their supplement, and the whole mesh is turned at the end; 120
    ' degrees builds at 60 and then sets ElevateDeck.
    Dim RefAngle As Double = m_Angle
    If m_Angle > 90 Then
      RefAngle = 180 - m_Angle
      ElevateDeck = True
    End If

    Dim PipeR As Double = m_PipeDia / 2
    Dim DivT As Integer = 16
    Dim DivR As Integer
    Dim DivS, DivL As Integer
    ' FScale stretches along X for the elliptical footprint of a slanted pipe; at RefAngle 60 it
    ' is 1 / cos(30 degrees), about 1.155, and at 90 it is 1.
    Dim FScale As Double = 1 / Math.Cos((90 - RefAngle) / xMeshing.conPI180)
    ' The square patch around the hole is 2.2 pipe radii wide; Dim_B is that width after the X
    ' stretch.
    Dim Dim_A As Double = 2.2 * PipeR
    Dim Dim_B As Double = Dim_A * FScale

    ' The square with the circular hole is meshed unscaled, then stretched only when the pipe is
    ' slanted.
    SubMesh = xMeshing.MeshSquareWithCircleHolePatch(Dim_A, PipeR, DivT, DivR, HolePtArea, m_PipeThickness)
    If FScale <> 1 Then SubMesh.Scale(FScale, 1, 1)
    MeshList.Add(SubMesh)

    ' The graded deck around the patch is added only when the plate is larger than the patch in
    ' both directions; otherwise the patch alone forms the plate.
    If (m_PlateWidth > Dim_B) And (m_PlateHeight > Dim_A) Then
      'Add local deck
      DivL = Gr3D.mPipingMeshing.CalculateDivLForMeshSize(m_PlateWidth, m_MeshSizeLong, 4, 1)
      Dim DivL2 As Integer = Gr3D.mPipingMeshing.CalculateDivLForMeshSize(m_PlateHeight, m_MeshSizeLong, 4, 1)
      ' DivS follows the wider margin; with defaults at 90 degrees the patch is 13.2, giving
      ' margins of 9.4 across the width and 5.4 across the height, so the width margin is used.
      If (0.5 * (m_PlateWidth - Dim_B)) > (0.5 * (m_PlateHeight - Dim_A)) Then
        DivS = Gr3D.mPipingMeshing.CalculateDivLForMeshSize(0.5 * (m_PlateWidth - Dim_B), m_MeshSizeLong, 4, 1)
      Else
        DivS = Gr3D.mPipingMeshing.CalculateDivLForMeshSize(0.5 * (m_PlateHeight - Dim_A), m_MeshSizeLong, 4, 1)
      End If
      SubMesh = xMeshing.MeshRectangleWithRectHoleGraded(m_PlateWidth, m_PlateHeight, DivL, DivL2, DivS, Dim_B, Dim_A, 0.5 * m_PlateWidth, 0.5 * m_PlateHeight, DivT, DivT, m_PlateThickness, False)
      MeshList.Add(SubMesh)
    End If

    ' The optional cap fills the hole with the same radius and X stretch as the patch, so it
    ' matches the hole edge.
    If m_CloseHole Then
      SubMesh = xMeshing.MeshCircleInQuads(PipeR, DivR, m_PlateThickness)
      'we will need to scale it too
      If FScale <> 1 Then SubMesh.Scale(FScale, 1, 1)
      MeshList.Add(SubMesh)
    End If

    DivS = xMeshing.GetLinearMeshNumber(m_PipeLen, m_MeshSizeLong, 1, 100000)

    ' PipeLen1 holds an angle in radians here, not a length. It is 180 - RefAngle now and RefAngle
    ' later. conPI180 is degrees per radian.
    Dim PipeLen1 As Double = 180 - RefAngle
    PipeLen1 = PipeLen1 / xMeshing.conPI180
    ' The cut segment is one stretched diameter long when the pipe is long enough, otherwise 80%
    ' of the pipe; with defaults that is 12 of the 24.
    If m_PipeLen > PipeR * 2 * FScale Then
      Dim_B = PipeR * 2 * FScale
    Else
      Dim_B = 0.8 * m_PipeLen
    End If
    DivL = Gr3D.mPipingMeshing.CalculateDivLForMeshSize(Dim_B, m_MeshSizeLong, 4, 1)

    Dim BeginAng As Double = 90 - RefAngle
    ' The segment is cut at its right end at 90 minus RefAngle, which is zero for a perpendicular
    ' pipe.
    SubMesh = xMeshing.MeshPipeCutOnRightEnd(PipeR, Dim_B, BeginAng, DivR, DivL, m_PipeThickness, False, 0, 360)

    ' Shifting by -Dim_B puts the cut end at the origin before the two rotations, each given as a
    ' cosine and sine pair, stand it up and lean it.
    SubMesh.Move(-Dim_B, 0, 0)
    SubMesh.Rotate(Gr3D.eAxisDirections.X_Axis, 0, 1)
    SubMesh.Rotate(Gr3D.eAxisDirections.Y_Axis, Math.Cos(PipeLen1), Math.Sin(PipeLen1))
    MeshList.Add(SubMesh)

    ' Dim_B now holds the rest of the pipe length; the straight graded part covers it.
    Dim_B = m_PipeLen - Dim_B

    DivL = Gr3D.mPipingMeshing.CalculateDivLForMeshSize(Dim_B, m_MeshSizeLong, 4, 1)
    ' The circumferential division is recalculated from the mesh size, so the straight part can
    ' differ from the 16 used for the plate patch.
    DivT = xMeshing.CalculateDivTForMeshSize(PipeR, 0, 360, m_MeshSizeLong, 16, 8)

    SubMesh = xMeshing.MeshCircularPipeGraded(PipeR, Dim_B, DivR, DivT, DivL, True, m_PipeThickness, 0, 360)

    ' A half turn about Y flips the straight part, and the second rotation applies the same lean
    ' as the cut segment.
    SubMesh.Rotate(Gr3D.eAxisDirections.Y_Axis, -1, 0)
    SubMesh.Rotate(Gr3D.eAxisDirections.Y_Axis, Math.Cos(PipeLen1), Math.Sin(PipeLen1))

    PipeLen1 = RefAngle / xMeshing.conPI180
    ' m_PipeLen - Dim_B equals the cut segment length again, so the straight part starts where
    ' that segment ends along the slanted axis; at 90 degrees it moves by (0, 0, 12) with
    ' defaults.
    Dim Dim_D As Double = (m_PipeLen - Dim_B) * Math.Cos(PipeLen1)
    Dim Dim_E As Double = (m_PipeLen - Dim_B) * Math.Sin(PipeLen1)
    SubMesh.Move(Dim_D, 0, Dim_E)
    MeshList.Add(SubMesh)

    If ElevateDeck Then
      ' A half turn about Z turns the mesh built at the supplementary angle into the obtuse case.
      MeshList.Rotate(Gr3D.eAxisDirections.Z_Axis, Math.Cos(Math.PI), Math.Sin(Math.PI))
    End If

    ' The end plane list is rebuilt on each mesh call, so it never keeps entries from an earlier
    ' build.
    m_EndPlanes.Clear()
    Dim p1 As Gr3D.sPoint3D
    p1 = New Gr3D.sPoint3D(0, 0, m_PipeLen)
    Dim ep As New cComponentEndPlane
    ep.Center = p1
    ' The three points all lie at height PipeLen, so the plane is parallel to XY at that height
    ' for every angle.
    ep.Plane = New Gr3D.sPlane(New Gr3D.sPoint3D(0, 0, m_PipeLen), New Gr3D.sPoint3D(m_PipeLen, 0, m_PipeLen), New Gr3D.sPoint3D(0, m_PipeLen, m_PipeLen))
    m_EndPlanes.Add(ep)

    Return MeshList
  End Function

#End Region

#Region "Sub Property Object"

  ''' <summary>
  ''' Each get builds a new list holding one tab, and set ignores the value, so outside edits to the
  ''' list have no effect.
  ''' </summary>
  <Browsable(False)>
    Public Overrides Property SubPropertyObjects As System.Collections.Generic.List(Of cSubProperyObject)
        Get
            Dim Temp As New System.Collections.Generic.List(Of cSubProperyObject)
            Temp.Add(New cTabProperties(Me, "Properties"))
            Return Temp
        End Get
        Set(value As System.Collections.Generic.List(Of cSubProperyObject))
        End Set
    End Property

#Region "Sub Property Object Class"

  ''' <summary>
  ''' Property grid tab that holds no data of its own; every property reads and writes the parent
  ''' component.
  ''' </summary>
  <TypeConverterAttribute(GetType(cTabProperties.PropertyNameSorter))> _
  Private Class cTabProperties
    Inherits cSubProperyObjectPiping

#Region "Public variables"
    <Browsable(False)> _
    Public Property Parent As cConnectionPipeRectPlate
#End Region
#Region "Construction"
    ''' <summary>
    ''' Browsable states are set once here, from the parent's end thickening flag at construction
    ''' time.
    ''' </summary>
    Public Sub New(ByVal inObj As cConnectionPipeRectPlate, ByVal inCap As String)
      MyBase.new()
      Parent = inObj
      Me.Caption = inCap
      UpdateBrowsableProperties()
    End Sub
#End Region
#Region "Public Properties"

        ''' <summary>
        ''' Model name, used to identify the object
        ''' </summary>
        <Browsable(True), [ReadOnly](False)> _
 <cCategory("General\4")> _
 <cDisplayName("Name")> _
 <cDescription("Name to identify the component in the sub model.")> _
        Public Overrides Property Name As String
            Get
                ' The name is kept on the parent, so renaming through the tab renames the
                ' component.
                Return DirectCast(Parent, cModelNamed).Name
            End Get
            Set(value As String)
                DirectCast(Parent, cModelNamed).Name = value
            End Set
        End Property
        'use IsDefault(...) in the sub object to reset the property to default
        Private Function ShouldSerializeName() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False)> _
 <cCategory("Dimensions\2")> _
 <cDisplayName("Plate Width, W")> _
 <cDescription("Width of the plate.")> _
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property PlateWidth As Double
            Get
                ' Writes go through the parent's setter, so a rejected width leaves the grid
                ' showing the old value.
                Return Parent.PlateWidth
            End Get
            Set(ByVal value As Double)
                Parent.PlateWidth = value
            End Set
        End Property
        ''' <summary>
        ''' Returning False, as with every ShouldSerialize function in this tab, means the grid
        ''' never marks these values as changed from a default.
        ''' </summary>
        Private Function ShouldSerializePlateWidth() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False)> _
 <cCategory("Dimensions\2")> _
 <cDisplayName("Plate Height, H")> _
 <cDescription("Height of the plate.")> _
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property PlateHeight As Double
            Get
                Return Parent.PlateHeight
            End Get
            Set(ByVal value As Double)
                Parent.PlateHeight = value
            End Set
        End Property
        Private Function ShouldSerializePlateHeight() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False)> _
 <cCategory("Dimensions\2")> _
 <cDisplayName("Plate Thickness")> _
 <cDescription("Thickness of the plate.")> _
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property PlateThickness As Double
            Get
                Return Parent.PlateThickness
            End Get
            Set(ByVal value As Double)
                Parent.PlateThickness = value
            End Set
        End Property
        Private Function ShouldSerializePlateThickness() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False)> _
 <cCategory("Dimensions\2")> _
 <cDisplayName("Pipe Diameter, D")> _
 <cDescription("Diameter of the pipe. Limited by the pipe thickness.")> _
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property PipeDia As Double
            Get
                Return Parent.PipeDia
            End Get
            Set(ByVal value As Double)
                ' The diameter rules of the parent apply; a value that fails them, for example one
                ' that does not clear twice the wall, is ignored.
                Parent.PipeDia = value
            End Set
        End Property
        Private Function ShouldSerializePipeDia() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False)> _
 <cCategory("Dimensions\2")> _
 <cDisplayName("Pipe Length, L")> _
 <cDescription("Length of the pipe.")> _
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property PipeLen As Double
            Get
                Return Parent.PipeLen
            End Get
            Set(ByVal value As Double)
                Parent.PipeLen = value
            End Set
        End Property
        Private Function ShouldSerializePipeLen() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False)> _
 <cCategory("Dimensions\2")> _
 <cDisplayName("Pipe Thickness")> _
 <cDescription("Thickness of the pipe. Limited by the diameter.")> _
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property PipeThickness As Double
            Get
                Return Parent.PipeThickness
            End Get
            Set(ByVal value As Double)
                Parent.PipeThickness = value
            End Set
        End Property
        Private Function ShouldSerializePipeThickness() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False)> _
 <cCategory("Dimensions\2")> _
 <cDisplayName("Angle, T")> _
 <cDescription("Angle between the plate and the pipe.")> _
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        <cUnit(ZenvoTia.cDisplayUnit.eType.angle)> _
        Public Property Angle As Double
            Get
                Return Parent.Angle
            End Get
            Set(ByVal value As Double)
                ' Grid entries outside 30 to 150 degrees, or entries that would make the pipe too
                ' short for the slant, leave the angle unchanged.
                Parent.Angle = value
            End Set
        End Property
        Private Function ShouldSerializeAngle() As Boolean
            Return False
        End Function

    ''' <summary>
    ''' Hidden from the grid, although it is still listed in the sort order below.
    ''' </summary>
    <Browsable(False), [ReadOnly](False)> _
 <cCategory("Meshing Options\1")> _
 <cDisplayName("Number of Radial Meshes")> _
 <cDescription("Number of radial meshes. Must be at least 4 but not more than 64.")> _
    <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <TypeConverter(GetType(cGlobalConverter))> _
    Public Property NumMeshRadial As Integer
      Get
        Return Parent.NumMeshRadial
      End Get
      Set(ByVal value As Integer)
        Parent.NumMeshRadial = value
      End Set
    End Property
    Private Function ShouldSerializeNumMeshRadial() As Boolean
      Return False
    End Function

    <Browsable(True), [ReadOnly](False)> _
 <cCategory("Meshing Options\1")> _
 <cDisplayName("Mesh Size Along Length")> _
 <cDescription("Mesh size along length. Default is 10% of pipe length, L.")> _
    <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <TypeConverter(GetType(cGlobalConverter))> _
    Public Property MeshSizeLong As Double
      Get
        Return Parent.MeshSizeLong
      End Get
      Set(ByVal value As Double)
        Parent.MeshSizeLong = value
      End Set
    End Property
    Private Function ShouldSerializeMeshSizeLong() As Boolean
      Return False
    End Function

    ''' <summary>
    ''' Hidden itself, but its value decides whether EndThickness and ThickenedLength are shown.
    ''' </summary>
    <Browsable(False), [ReadOnly](False)> _
 <cCategory("Meshing Options\1")> _
 <cDisplayName("Has End Thickening")> _
 <cDescription("Has end thickening.")> _
    <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <TypeConverter(GetType(cYesNoTypeConverter)), ZenvoTia.cUnit(ZenvoTia.cDisplayUnit.eType.NoDimensions)> _
    Public Property HaveEndThickining As Boolean
      Get
        Return Parent.HaveEndThickining
      End Get
      Set(ByVal value As Boolean)
        Parent.HaveEndThickining = value
      End Set
    End Property
    Private Function ShouldSerializeHaveEndThickining() As Boolean
      Return False
    End Function

    <Browsable(False), [ReadOnly](False)> _
 <cCategory("Meshing Options\1")> _
 <cDisplayName("End Thickness")> _
 <cDescription("End thickness.")> _
    <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <TypeConverter(GetType(cGlobalConverter))> _
    Public Property EndThickness As Double
      Get
        Return Parent.EndThickness
      End Get
      Set(ByVal value As Double)
        Parent.EndThickness = value
      End Set
    End Property
    Private Function ShouldSerializeEndThickness() As Boolean
      Return False
    End Function

    <Browsable(False), [ReadOnly](False)> _
 <cCategory("Meshing Options\1")> _
 <cDisplayName("Thickened Length")> _
 <cDescription("Thickened length.")> _
    <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <TypeConverter(GetType(cGlobalConverter))> _
    Public Property ThickenedLength As Double
      Get
        Return Parent.ThickenedLength
      End Get
      Set(ByVal value As Double)
        Parent.ThickenedLength = value
      End Set
    End Property
    Private Function ShouldSerializeThickenedLength() As Boolean
      Return False
    End Function

#End Region

    ''' <summary>
    ''' Runs the base update first, then shows or hides the two thickening fields together from
    ''' HaveEndThickining.
    ''' </summary>
    Friend Overrides Sub UpdateBrowsableProperties()

      MyBase.UpdateBrowsableProperties()
      If (HaveEndThickining) Then
        SetBrowsable("EndThickness", True)
        SetBrowsable("ThickenedLength", True)
      Else
        SetBrowsable("EndThickness", False)
        SetBrowsable("ThickenedLength", False)
      End If

    End Sub

    ''' <summary>
    ''' Returns cTabProperties as its type, which ties the display names on this tab's properties to
    ''' the tab rather than to the outer class.
    ''' </summary>
    Public Class cDisplayNameAttribute
            Inherits cDisplayNameAttributeBase
            Public Sub New(ByVal DisplayText As String)
                MyBase.New(DisplayText)
            End Sub
            Protected Overrides ReadOnly Property MyType As System.Type
                Get
                    Return GetType(cTabProperties)
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Property names are taken from lambdas rather than strings, so a rename of a tab property
        ''' updates this order with it.
        ''' </summary>
        Public Class PropertyNameSorter
            Inherits cPropertyNameSorterBase
            Public Sub New()
                SortOrder = New String() { _
                GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.PlateWidth), _
                GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.PlateHeight), _
                GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.PlateThickness), _
                GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.PipeDia), _
                GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.PipeLen), _
                GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.PipeThickness), _
                GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Angle), _
                GetPropertyName(Of cTabProperties, Integer)(Function(obj) obj.NumMeshRadial), _
                GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.MeshSizeLong), _
                GetPropertyName(Of cTabProperties, Boolean)(Function(obj) obj.HaveEndThickining), _
                GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.EndThickness), _
                GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.ThickenedLength) _
                }
            End Sub
        End Class

    End Class
#End Region

#End Region

#Region "Public Attribute Classes"
    ''' <summary>
    ''' Sorter for the outer class; its sort order is empty.
    ''' </summary>
    Public Class PropertyNameSorter
        Inherits cPropertyNameSorterBase
        Public Sub New()
            SortOrder = New String() {}
        End Sub
    End Class

    ''' <summary>
    ''' The attribute classes below each return cConnectionPipeRectPlate from MyType, which ties
    ''' their text to this component type.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase
        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub
        Protected Overrides ReadOnly Property MyType As System.Type
            Get
                Return GetType(cConnectionPipeRectPlate)
            End Get
        End Property
    End Class

    Public Class cCategoryAttribute
        Inherits cCategoryAttributeBase
        Public Sub New(ByVal CategoryData As String)
            MyBase.New(CategoryData)
        End Sub
        Protected Overrides ReadOnly Property MyType As System.Type
            Get
                Return GetType(cConnectionPipeRectPlate)
            End Get
        End Property
        ''' <summary>
        ''' The text comes from cI18N.GT, given the category and this type's full name.
        ''' </summary>
        Public ReadOnly Property Description As String
            Get
                Return cI18N.GT(Category, MyType.FullName)
            End Get
        End Property
    End Class

    Public Class cDisplayNameAttribute
        Inherits cDisplayNameAttributeBase
        Public Sub New(ByVal DisplayText As String)
            MyBase.New(DisplayText)
        End Sub
        Protected Overrides ReadOnly Property MyType As System.Type
            Get
                Return GetType(cConnectionPipeRectPlate)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Passes the default field name and its display flags to the base; RepeatFieldAtTableBreaks
    ''' defaults to False.
    ''' </summary>
    Public Class cUserTableAttribute
        Inherits cUserTableAttributeBase
        Public Sub New(ByVal DefaultUserFieldName As String, ByVal ShowField As Boolean, Optional ByVal RepeatFieldAtTableBreaks As Boolean = False)
            MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
        End Sub
        Protected Overrides ReadOnly Property MyType As System.Type
            Get
                Return GetType(cConnectionPipeRectPlate)
            End Get
        End Property
    End Class

#End Region

End Class
