' Models a hollow circular bridge pier whose outer diameter and wall thickness are each given at
' the bottom and at the top, building on the solid circular pier it inherits. Construction either
' copies another instance through InitializeMeFrom or fills in defaults that depend on the length
' unit. GetFrameObjects then reads these fields to produce one analysis frame from the pier base
' up to its top, followed by any transom frames. ReadSelf and WriteSelf store the two thickness
' values ahead of the base class data under a version number, so the field order in the two
' methods must stay in step.
Option Explicit On
Option Strict On

Imports ZENLELIX.ZenvoTia

''' <summary>
''' Defines a circular hollow pier, where the diameter and thickness are the same along
''' the height of the pier.
''' </summary>
<System.ComponentModel.TypeConverter(GetType(cPierCircularHollow.PropertyNameSorter))>
<cClassID("afb0a2dc-c66d-4c0f-8711-54ca8d4371ec")>
Partial Public Class cPierCircularHollow
  Inherits cPierCircularSolid

#Region "Standard Class Code"
#Region "New, Initialize, InitializeMeFrom"
  Public Sub New()
    Me.New(True)
  End Sub
  Public Sub New(DoInitialize As Boolean)
    ' Initialize runs only when DoInitialize is True; the copy constructor passes False so that
    ' copied values are not preceded by defaults.
    Call MyBase.New(False)
    If DoInitialize Then Me.Initialize()
  End Sub
  Public Sub New(ByVal value As cPierCircularHollow)
    ' Skips Initialize, then takes every value from the source, or takes defaults if the source is
    ' null or of another type.
    Me.New(False)
    Call InitializeMeFrom(value)
  End Sub

  ' Constructor that fills in basic values (others are filled in with default values).
  Public Sub New(ByVal inName As String, ByVal inTotalHeight As Double, ByVal inDiaBot As Double, ByVal inXSDiaTop As Double, ByVal inThBot As Double, ByVal inThTop As Double)
    ' Sets the fields directly instead of calling Initialize, so the values given here are not
    ' replaced by defaults, and the pier type is fixed to circular hollow.
    Me.Name = inName
    m_TotalHeight = inTotalHeight
    m_XSDiaBot = inDiaBot : m_XSDiaTop = inXSDiaTop
    m_ThicknessBot = inThBot : m_ThicknessTop = inThTop
    m_PierType = BridgePierType.eCircularHollow
  End Sub

  ' Copy all of the data values from 'value'
  Protected Overloads Overrides Sub InitializeMeFrom(ByVal inValue As cModelBase)
    ' The base copies its own data first; this class then adds the four section dimensions, but
    ' only when the source is itself a cPierCircularHollow.
    Call MyBase.InitializeMeFrom(inValue)

    Dim bNeedDefaults As Boolean = True
    If (Not inValue Is Nothing) Then
      Dim xType = TryCast(inValue, cPierCircularHollow)
      If (Not xType Is Nothing) Then
        bNeedDefaults = False
        Me.m_ThicknessBot = xType.m_ThicknessBot
        Me.m_XSDiaBot = xType.m_XSDiaBot
        Me.m_ThicknessTop = xType.m_ThicknessTop
        Me.m_XSDiaTop = xType.m_XSDiaTop
      End If
    End If
    ' Set in every case, whatever the source is.
    Me.ImageName = "Pier_Hollow_Circle" ' Is an image associated with this class.
    ' A null source, or one of another pier type, gets unit-based thickness and diameter defaults
    ' and a forced circular hollow type; a matching source keeps whatever pier type the base
    ' copied.
    If bNeedDefaults Then
      Me.InitializeDefaultValues()

      ' Finialize the object
      Me.m_PierType = BridgePierType.eCircularHollow
    End If
  End Sub
#End Region

#Region "Default Values"
  ''' <summary>
  ''' Chooses base sizes by unit system and scales them by dFac into the database length unit:
  ''' inches give 18 by 72, feet give 1.5 by 6, metres give 0.4 by 2.0, centimetres 40 by 200 and
  ''' millimetres 400 by 2000; a unit in neither list leaves the fields unchanged.
  ''' </summary>
  Private Sub InitializeDefaultValues()
    Dim dFac As Double = 1.0

    Select Case NAUtil.Common.xApp.WorkUnits.DBLengthUnit
      Case NAUtil.Common.eLengthUnitType.Inch, NAUtil.Common.eLengthUnitType.Foot
        If NAUtil.Common.xApp.WorkUnits.DBLengthUnit = NAUtil.Common.eLengthUnitType.Foot Then
          dFac = 1.0 / 12.0
        Else
          dFac = 1.0
        End If
        m_ThicknessBot = 18.0 * dFac : m_XSDiaBot = 72.0 * dFac
        m_ThicknessTop = 18.0 * dFac : m_XSDiaTop = 72.0 * dFac
      Case NAUtil.Common.eLengthUnitType.Millimeter, NAUtil.Common.eLengthUnitType.Centimeter, NAUtil.Common.eLengthUnitType.Meter
        If NAUtil.Common.xApp.WorkUnits.DBLengthUnit = NAUtil.Common.eLengthUnitType.Meter Then
          dFac = 1.0
        ElseIf NAUtil.Common.xApp.WorkUnits.DBLengthUnit = NAUtil.Common.eLengthUnitType.Centimeter Then
          dFac = 100.0
        Else ' Should be mm
          dFac = 1000.0
        End If
        m_ThicknessBot = 0.4 * dFac : m_XSDiaBot = 2.0 * dFac
        m_ThicknessTop = 0.4 * dFac : m_XSDiaTop = 2.0 * dFac
    End Select
  End Sub
#End Region
#End Region

#Region " Bridge Model Interaction "
  Public Overrides Function Clone() As cModelBase
    Return New cPierCircularHollow(Me)
  End Function

  ''' <summary>
  ''' The shaft runs from the base at m_Z0 - m_TotalHeight up to m_Z0; for example, Z0 = 10 and a
  ''' height of 8 give a frame from z = 2 to z = 10.
  ''' </summary>
  Public Overrides Function GetFrameObjects(inOpts As sSAPMeshOptions, inMod As cSapModel) As cSAPFrames
    Dim FrameData As New cSAPFrames

    Dim xPier As New cSAPFrame

    With xPier
      .Name = Me.Name
      .Pt1 = New cSAPPoint(m_X0, m_Y0, m_Z0 - m_TotalHeight)
      .Pt2 = New cSAPPoint(m_X0, m_Y0, m_Z0)
      ' The start section uses the bottom dimensions and the end section the top ones, under the
      ' same section name; the model chooses the frame property from this pair.
      .StartXs = New cFrameSection(Me.Name & "-XS", eStandardMatUsage.Pier, eFrameSectionTypes.CircularHollow, m_XSDiaBot, m_ThicknessBot)
      .EndXs = New cFrameSection(Me.Name & "-XS", eStandardMatUsage.Pier, eFrameSectionTypes.CircularHollow, m_XSDiaTop, m_ThicknessTop)

      .FrameProp = inMod.GetFrameProperty(eStandardMatUsage.Pier, .StartXs, .EndXs)
      .AddGroup(Me.StageGroup.Name)
    End With


    FrameData.Add(xPier)

    ' Transom frames are appended after the shaft, so the shaft is always the first entry of the
    ' returned list.
    If Me.HasTransom Then FrameData.AddRange(Me.GetTransomAsFrames(inMod))

    Return FrameData
  End Function
#End Region

#Region "Properties"
  Private m_ThicknessBot As Double
  Private m_ThicknessTop As Double

  ''' <summary>
  ''' Hidden from the grid; the thicknesses are edited through the forwarding properties of
  ''' cTabProperties.
  ''' </summary>
  <System.ComponentModel.Browsable(False)>
  Public Property ThicknessBot As Double
    Get
      Return Me.m_ThicknessBot
    End Get
    Set(value As Double)
      Me.m_ThicknessBot = value
    End Set
  End Property

  <System.ComponentModel.Browsable(False)>
  Public Property ThicknessTop As Double
    Get
      Return Me.m_ThicknessTop
    End Get
    Set(value As Double)
      Me.m_ThicknessTop = value
    End Set
  End Property

  'StandardCode is for ReadSelf and Write Self
  Private Const s_ClassVersion As Integer = 2

  Protected Overrides Sub ReadSelf(stream As IStreamRead)
    If (stream Is Nothing) Then Throw New cException(cException.eType.eArguementNothing)
    With stream
      .ReadStart()
      Dim iVer As Integer
      .Read("s_ClassVersion", iVer)


      ' Accepts only versions 1 and 2; any other version stops the read with an invalid-data
      ' error.
      If iVer <= 0 OrElse iVer > s_ClassVersion Then Throw New cException(cException.eType.eInvalidStreamData)


      ' Must mirror WriteSelf: start marker, version, thicknesses (from version 2), base data,
      ' end marker.
      If iVer >= 2 Then
        ' Version 1 data holds no thicknesses, so for such streams the two fields keep whatever
        ' values they had before ReadSelf.
        .Read("ThicknessBot", m_ThicknessBot)
        .Read("ThicknessTop", m_ThicknessTop)
      End If
      If iVer <= 2 Then
        Call MyBase.ReadSelf(stream)
      Else
        Throw New cException(cException.eType.eInvalidStreamData)
      End If
      .ReadEnd()
    End With
  End Sub

  Protected Overrides Sub WriteSelf(stream As IStreamWrite)
    If (stream Is Nothing) Then Throw New cException(cException.eType.eArguementNothing)
    With stream
      ' The order here must match ReadSelf exactly: start, version, thicknesses, base data, end.
      .WriteStart(Me.GetType.ToString())
      ' Always writes version 2, so the output is read back through the branch that reads the
      ' thicknesses.
      .Write("s_ClassVersion", s_ClassVersion)
      .Write("ThicknessBot", m_ThicknessBot)
      .Write("ThicknessTop", m_ThicknessTop)
      Call MyBase.WriteSelf(stream)
      .WriteEnd()
    End With
  End Sub

  <System.ComponentModel.Browsable(False)>
  Public Overrides Property SubPropertyObjects As List(Of cSubProperyObject)
    Get
      ' Builds a new list with one tab around this instance on every read, and the setter ignores
      ' assigned values.
      Return New List(Of cSubProperyObject) From {
          New cTabProperties(Me, "Properties")
        }
    End Get
    Set(value As List(Of cSubProperyObject))
    End Set
  End Property
#End Region

End Class 'cPierCircularHollow
