' Models a beam-and-slab bridge deck: a top slab carried by two longitudinal girders, an optional
' centre-line girder and optional transverse beams, with default dimensions scaled to the database
' length unit. The same dimensions feed three outputs: a display mesh made by extruding one
' cross-section polygon between the first and last centre-line points, left and right cable paths
' offset sideways from the centre line, and analysis area objects built range by range between the
' cable-set stations of the start and end stays. Copying runs through InitializeMeFrom, and
' storage through WriteSelf and ReadSelf, which must keep the same field order and version rules.
' A nested property-tab object shows the dimensions in a property grid by passing every property
' through to its parent deck. The nested attribute classes tie description, category and
' display-name text to this type.
Option Explicit On

Imports System.ComponentModel
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil
Imports ZENLELIX.NAUtil.Common
Imports ZENLELIX.NAUtil.Gr3D
Imports System.Drawing
<TypeConverter(GetType(cGirderSlabDeck.PropertyNameSorter))>
<cClassIDAttribute("1fe185eb-51b6-4349-9ddc-809c11a9b303")>
Public Class cGirderSlabDeck : Inherits cBridgeDeck
    ''' <summary>
    ''' Version of this class's stored data. ReadSelf refuses anything above it, so raising it also
    ''' needs a matching read branch and a change to the dataVersion &lt;= 2 test in ReadSelf.
    ''' </summary>
    Private Const s_ClassVersion = 2

    Public Sub New()
        ' The parameterless form always gives a fully initialized deck.
        Me.New(True)
    End Sub
    Public Sub New(ByVal DoInitialize As Boolean)
        ' The base is built with False, and this constructor then decides whether Initialize runs.
        ' The copy constructor below can therefore fill the fields from a source object instead of
        ' from defaults.
        MyBase.New(False)
        If DoInitialize Then Me.Initialize()
    End Sub

    Public Sub New(ByVal value As cGirderSlabDeck)
        ' Copies from value. InitializeMeFrom falls back to defaults when value is Nothing or is
        ' not a cGirderSlabDeck.
        MyBase.New(False)
        Me.InitializeMeFrom(value)
    End Sub

    Public Sub New(ByVal inName As String, ByVal inMat As eStandardMatUsage, ByVal inWidth As Double, ByVal inDepth As Double, ByVal inGirderFromEdge As Double, ByVal inTopThickness As Double, ByVal inGirderWidth As Double, ByVal inTransBeamWidth As Double, ByVal inTransBeamDepth As Double, ByVal inAddTransBeams As Boolean, ByVal inPath As sPoints3D)
        ' Assigns the supplied dimensions and path directly without running the default logic.
        ' This class's other fields (centre girder flag, beam count, mesh choices) are not
        ' assigned here.
        Me.Name = inName
        Me.m_Material = inMat
        m_Width = inWidth
        m_Depth = inDepth
        m_GirderFromEdge = inGirderFromEdge
        m_TopThickness = inTopThickness
        m_GirderWidth = inGirderWidth
        m_TransBeamWidth = inTransBeamWidth
        m_TransBeamDepth = inTransBeamDepth
        m_AddTransBeams = inAddTransBeams
        m_CLPath = inPath
    End Sub

    Protected Overrides Sub InitializeMeFrom(ByVal inValue As cModelBase)
        ' The base part is copied first, so inherited data such as width, depth and path is
        ' handled there before this class's own fields.
        MyBase.InitializeMeFrom(inValue)
        'Copy myself from the intput model base if it is not Nothing, and of the correct type.
        'If the input cModelBase can not be copied from then Initialize myself as a new model with all the default 
        'values.
        Dim bSetToDefault = True
        If (inValue IsNot Nothing) Then
            ' TryCast gives Nothing for any other deck type, and then the default branch below
            ' runs even though the base part was copied.
            Dim TargetObj As cGirderSlabDeck = TryCast(inValue, cGirderSlabDeck)
            If (TargetObj IsNot Nothing) Then
                bSetToDefault = False

                ' Each copied field is also written and read by WriteSelf and ReadSelf. A new
                ' field must be added in all three places.
                Me.m_TopThickness = TargetObj.m_TopThickness
                Me.m_GirderFromEdge = TargetObj.m_GirderFromEdge
                Me.m_GirderWidth = TargetObj.m_GirderWidth
                Me.m_AddTransBeams = TargetObj.m_AddTransBeams
                Me.m_TransBeamWidth = TargetObj.m_TransBeamWidth
                Me.m_TransBeamDepth = TargetObj.m_TransBeamDepth
                Me.m_NTrasBeamBetweenCables = TargetObj.m_NTrasBeamBetweenCables
                Me.m_MesForGirder = TargetObj.m_MesForGirder
                Me.m_MesForTransBeam = TargetObj.m_MesForTransBeam
                Me.m_MeshL = TargetObj.m_MeshL
                Me.m_AddGirterAtCLine = TargetObj.m_AddGirterAtCLine

            End If

        End If
        'Copy from the input model.
        If (bSetToDefault) Then
            ' Only the default path sets the image name, deck type, mesh kinds and the cleared
            ' transverse-beam options. A copy keeps the source's mesh kinds and beam options.
            Me.InitializeDefaultValues()
            Me.m_AddTransBeams = False
            Me.m_NTrasBeamBetweenCables = 0
            Me.ImageName = "Deck_Girder"
            Me.m_DeckType = BridgeDeckXSTypes.BeamSlab
            m_MesForGirder = eMeshForDeckGirders.Shell
            m_MesForTransBeam = eMeshForDeckGirders.Shell

        End If
    End Sub

    Private Sub InitializeDefaultValues()
        ''Initializes the data to their default value.  This method is needed so that  the same values get used for
        'the Defauls used for Initialization and For Reseting values to default.
        Dim lUnitConv As Double = 1.0#
        ' Defaults are defined once in inches and once in metres, then scaled. With feet the
        ' factor is 1/12, giving t1 = 1, girder offset 7, girder width 2.5, and beams 2 wide by
        ' 3.5 deep. With centimetres the factor is 100, giving 25, 200, 75, 50 and 100. A length
        ' unit outside both cases leaves the fields unchanged.
        With ZENLELIX.NAUtil.Common.xApp.WorkUnits
            Select Case .DBLengthUnit
                Case eLengthUnitType.eINCH, eLengthUnitType.eFT
                    ' Only inch and foot reach this branch. Inches are the base quantity, so
                    ' inches keep the factor 1.
                    If (ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = eLengthUnitType.eFT) Then
                        lUnitConv = 1.0# / 12.0#
                    Else
                        lUnitConv = 1.0#
                    End If
                    m_TopThickness = 12.0# * lUnitConv
                    m_GirderFromEdge = 84.0# * lUnitConv
                    m_GirderWidth = 30.0# * lUnitConv
                    m_TransBeamWidth = 2.0# * 12.0# * lUnitConv
                    m_TransBeamDepth = 3.5# * 12.0# * lUnitConv
                Case eLengthUnitType.eMM, eLengthUnitType.eCM, eLengthUnitType.eM
                    ' Metres are the base quantity here. Centimetres scale by 100 and anything
                    ' else in this case (millimetres) by 1000.
                    If (ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = eLengthUnitType.eM) Then
                        lUnitConv = 1.0#
                    ElseIf (ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = eLengthUnitType.eCM) Then
                        lUnitConv = 100.0#
                    Else
                        lUnitConv = 1000.0#
                    End If

                    m_TopThickness = 0.25 * lUnitConv
                    m_GirderFromEdge = 2.0# * lUnitConv
                    m_GirderWidth = 0.75 * lUnitConv
                    m_TransBeamWidth = 0.5 * lUnitConv
                    m_TransBeamDepth = 1.0# * lUnitConv
            End Select
        End With


    End Sub


    ''' <summary>
    ''' Cloning goes through the copy constructor and therefore through InitializeMeFrom.
    ''' </summary>
    Public Overrides Function Clone() As cModelBase
        ''Duplicates the current model.
        Return New cGirderSlabDeck(Me)
    End Function


    ''' <summary>
    ''' Top slab thickness (t1). It sets the slab depth in the display profile and the shell
    ''' thickness of every top-slab area. No range check is made on set.
    ''' </summary>
    Private m_TopThickness As Double
    <Browsable(False)>
    Public Property TopThickness As Double
        Get
            Return m_TopThickness
        End Get
        Set(value As Double)
            m_TopThickness = value
        End Set
    End Property


    ''' <summary>
    ''' Distance from a deck edge to a girder centre line (L1). The cable paths sit W/2 - L1 from
    ''' the centre line, and transverse beams and the transom span W - 2·L1 between the two girder
    ''' lines.
    ''' </summary>
    Private m_GirderFromEdge As Double
    <Browsable(False)>
    Public Property GirderFromEdge As Double
        Get
            Return m_GirderFromEdge
        End Get
        Set(value As Double)
            m_GirderFromEdge = value
        End Set
    End Property


    ''' <summary>
    ''' Girder web width. The display profile uses it for web breadth and the analysis model uses it
    ''' for girder shell thickness.
    ''' </summary>
    Private m_GirderWidth As Double
    <Browsable(False)>
    Public Property GirderWidth As Double
        Get
            Return m_GirderWidth
        End Get
        Set(value As Double)
            m_GirderWidth = value
        End Set
    End Property
    ''' <summary>
    ''' When set, GetAreaObjectsInRange adds a third girder area at Y = 0. The display mesh does not
    ''' draw it.
    ''' </summary>
    Private m_AddGirterAtCLine As Boolean
    <Browsable(False)>
    Public Property AddGirderAtCL As Boolean
        Get
            Return m_AddGirterAtCLine
        End Get
        Set(value As Boolean)
            m_AddGirterAtCLine = value
        End Set
    End Property

    ''' <summary>
    ''' Controls the transverse beams in both the display mesh and the analysis areas. In the
    ''' property tab it also decides whether the beam width and depth are shown.
    ''' </summary>
    Private m_AddTransBeams As Boolean
    <Browsable(False)>
    Public Property AddTransBeams As Boolean
        Get
            Return m_AddTransBeams
        End Get
        Set(value As Boolean)
            m_AddTransBeams = value
        End Set
    End Property

    ''' <summary>
    ''' Transverse beam breadth. It is used as the display section width and as the shell thickness
    ''' of beam areas.
    ''' </summary>
    Private m_TransBeamWidth As Double
    <Browsable(False)>
    Public Property TransBeamWidth As Double
        Get
            Return m_TransBeamWidth
        End Get
        Set(value As Double)
            m_TransBeamWidth = value
        End Set
    End Property

    ''' <summary>
    ''' Transverse beam depth measured down from the deck reference level. The display beam centre
    ''' and the beam area depth both use it.
    ''' </summary>
    Private m_TransBeamDepth As Double
    <Browsable(False)>
    Public Property TransBeamDepth As Double
        Get
            Return m_TransBeamDepth
        End Get
        Set(value As Double)
            m_TransBeamDepth = value
        End Set
    End Property

    ''' <summary>
    ''' Count that is only carried through copy and storage, set to 0 by default.
    ''' </summary>
    Private m_NTrasBeamBetweenCables As Integer

    ''' <summary>
    ''' Mesh kind for girders, copied and stored, set to Shell by default. The next field does the
    ''' same for transverse beams.
    ''' </summary>
    Private m_MesForGirder As eMeshForDeckGirders

    Private m_MesForTransBeam As eMeshForDeckGirders

    Private m_GirderXS As cFrameSection

    Private m_TransBeamXS As cFrameSection

    ''' <summary>
    ''' Reads the version, this class's own data (from version 2) and then the base class data,
    ''' the same order WriteSelf writes them.
    ''' </summary>
    Protected Overrides Sub ReadSelf(stream As IStreamRead)
        ' A Nothing stream is reported as a NullError instead of a null dereference.
        If stream Is Nothing Then Throw New cException(cException.eType.NullError)

        'Start Reading
        Dim TheStream As IStreamRead = stream
        ' Pairs with the WriteStart in WriteSelf, which opens the block under this type's name.
        TheStream.ReadStart()

        Dim dataVersion As Integer
        'Read data using the names given the data when it was written by the WriteSelf Method.  Any name can be
        'used.  However, it is recommended that the names here match the names used when the object is written.
        TheStream.Read("s_ClassVersion", dataVersion)
        ' Only versions 1 through s_ClassVersion are accepted. Zero, negative or newer data is
        ' reported as Corrupted.
        If dataVersion <= 0 OrElse dataVersion > s_ClassVersion Then Throw New cException(cException.eType.Corrupted)

        ' Version 1 data holds none of this class's fields, so they keep their current values.
        ' From version 2 on, the names and order must match WriteSelf exactly.
        If (dataVersion >= 2) Then
            TheStream.Read("TopThickness", m_TopThickness)
            TheStream.Read("GirderFromEdge", m_GirderFromEdge)
            TheStream.Read("GirderWidth", m_GirderWidth)
            TheStream.Read("AddGirterAtCLine", m_AddGirterAtCLine)
            TheStream.Read("AddTransBeams", m_AddTransBeams)
            TheStream.Read("TransBeamWidth", m_TransBeamWidth)
            TheStream.Read("TransBeamDepth", m_TransBeamDepth)
            TheStream.Read("NTrasBeamBetweenCables", m_NTrasBeamBetweenCables)
            TheStream.Read("MesForGirder", m_MesForGirder)
            TheStream.Read("MesForTransBeam", m_MesForTransBeam)
        End If
        ' The base data follows this class's fields in the stream, as WriteSelf writes it.
        If (dataVersion <= 2) Then
            MyBase.ReadSelf(stream)
        Else
            Throw New cException(cException.eType.Corrupted)
        End If
        ' Closes the block opened by ReadStart so the next object reads from the correct position.
        TheStream.ReadEnd()
    End Sub

    ''' <summary>
    ''' Writes the type name, then the version, its own data, then the base data. ReadSelf depends on this
    ''' exact order.
    ''' </summary>
    Protected Overrides Sub WriteSelf(stream As IStreamWrite)
        If stream Is Nothing Then Throw New cException(cException.eType.NullError)

        ' The block is labelled with this object's runtime type name.
        stream.WriteStart(Me.GetType.ToString)

        'Write the object version number.  This can be used upon reading in the data to check that data is formated 
        'correctly.  This may be important if the file format changes over time.
        stream.Write("s_ClassVersion", s_ClassVersion)

        'Write out the data using the lowest class and working our way up.
        Dim WriteObj As IStreamWrite = stream
        ' These names and this order are what ReadSelf expects under the version 2 branch. A
        ' reordering here must be repeated there.
        WriteObj.Write("TopThickness", m_TopThickness)
        WriteObj.Write("GirderFromEdge", m_GirderFromEdge)
        WriteObj.Write("GirderWidth", m_GirderWidth)
        WriteObj.Write("AddGirterAtCLine", m_AddGirterAtCLine)
        WriteObj.Write("AddTransBeams", m_AddTransBeams)
        WriteObj.Write("TransBeamWidth", m_TransBeamWidth)
        WriteObj.Write("TransBeamDepth", m_TransBeamDepth)
        WriteObj.Write("NTrasBeamBetweenCables", m_NTrasBeamBetweenCables)
        WriteObj.Write("MesForGirder", m_MesForGirder)
        WriteObj.Write("MesForTransBeam", m_MesForTransBeam)
        ' Base data is written after this class's fields. ReadSelf reads it in the same position.
        MyBase.WriteSelf(stream)

        'Close out the writting
        WriteObj.WriteEnd()
    End Sub

    Public Overrides Function GetGeometicMesh(ByVal inDS As cDisplaySettings) As cGMEntities
        ' The parent type is set on the caller's display settings object, so it stays set after
        ' this call returns.
        inDS.MeshPrefs.ParentType = "Deck"
        Dim GMEnt As New cGMEntities(0)
        Dim lN As Integer = m_CLPath.Count()
        ' The display length is the straight chord from the first to the last path point. The path
        ' is indexed from 1 to Count, and intermediate points do not change this length.
        Dim lAlignL As Double = New sLine3D(Me.m_CLPath(1), Me.m_CLPath(lN)).Length()
        ' Slots 1 to 13 trace the profile clockwise in the X-Y plane. Y = 0 is the deck top and
        ' negative Y is downward. Slot 0 is not used.
        Dim lPtsA(13) As sPoint3D  'Starts with first point with postive X from the start of the center line.

        ' Left deck edge, from the top surface down to the slab underside.
        lPtsA(1) = New sPoint3D(-m_Width / 2, 0, 0)
        lPtsA(2) = New sPoint3D(-m_Width / 2, -m_TopThickness, 0)

        ' Left girder web, centred at -W/2 + L1. For W = 10, L1 = 2 and width 0.75, it runs from X
        ' = -3.375 to -2.625 and drops from -t1 to -D.
        lPtsA(3) = New sPoint3D(-m_Width / 2 + m_GirderFromEdge - m_GirderWidth / 2, -m_TopThickness, 0)
        lPtsA(4) = New sPoint3D(-m_Width / 2 + m_GirderFromEdge - m_GirderWidth / 2, -m_Depth, 0)
        lPtsA(5) = New sPoint3D(-m_Width / 2 + m_GirderFromEdge + m_GirderWidth / 2, -m_Depth, 0)
        lPtsA(6) = New sPoint3D(-m_Width / 2 + m_GirderFromEdge + m_GirderWidth / 2, -m_TopThickness, 0)

        ' The right girder mirrors the left one, centred at W/2 - L1. With the same numbers it
        ' spans 2.625 to 3.375.
        lPtsA(7) = New sPoint3D(m_Width / 2 - m_GirderFromEdge - m_GirderWidth / 2, -m_TopThickness, 0)
        lPtsA(8) = New sPoint3D(m_Width / 2 - m_GirderFromEdge - m_GirderWidth / 2, -m_Depth, 0)
        lPtsA(9) = New sPoint3D(m_Width / 2 - m_GirderFromEdge + m_GirderWidth / 2, -m_Depth, 0)
        lPtsA(10) = New sPoint3D(m_Width / 2 - m_GirderFromEdge + m_GirderWidth / 2, -m_TopThickness, 0)

        lPtsA(11) = New sPoint3D(m_Width / 2, -m_TopThickness, 0)
        lPtsA(12) = New sPoint3D(m_Width / 2, 0, 0)
        ' Repeats point 1 so the polygon closes back at the top-left corner.
        lPtsA(13) = New sPoint3D(-m_Width / 2, 0, 0)
        Dim lTerminatingPoint As New sPoint3D(0, -m_Depth / 2, 0)
        ' The section is extruded along local Z from 0 to the chord length.
        Dim PoXS As New sPolygonXS(lPtsA, lTerminatingPoint, New sPoint3D(0, 0, 0), New sPoint3D(0, 0, lAlignL))
        Dim lGMEnt = PoXS.GetLocalMesh(inDS.MeshPrefs)
        ' The extruded prism is then placed on the line from the first to the last path point.
        ' Only those two points fix where the deck is drawn.
        lGMEnt.AlignWithLine(m_CLPath(1), m_CLPath(lN))

        ' Colour comes from the display settings for the Deck tag. The beams below use the Beam
        ' tag.
        lGMEnt.AssignColor(xApp.DisplaySettings.GetColorForObjectTag(Me, BridgeObjectDisplayTags.Deck))
        GMEnt.Add(lGMEnt)

        ' Beams are placed along a chain of stations: path start, start back-span set, start
        ' main-span set, end main-span set, end back-span set, path end. Each range starts where
        ' the previous one stopped.
        If m_AddTransBeams Then


            ' Only this first range adds a beam at its start. Every later range skips its start,
            ' because the previous range has already put a beam at that shared station. Between
            ' cable sets a fixed 3 gives one extra beam halfway, and within a set the cable count
            ' gives one beam per cable station.
            GMEnt.Add(GetGeomMeshForTransBeams(m_CLPath.Points(1).X, m_StartStays.BackSpanSet.GetX2(), 3, True, True, inDS))

            GMEnt.Add(GetGeomMeshForTransBeams(m_StartStays.BackSpanSet.GetX2(), Me.m_StartStays.BackSpanSet.GetX1(), Me.m_StartStays.BackSpanSet.NCables, False, True, inDS))
            GMEnt.Add(GetGeomMeshForTransBeams(m_StartStays.BackSpanSet.GetX1(), Me.m_StartStays.MainSpanSet.GetX1(), 3, False, True, inDS))
            GMEnt.Add(GetGeomMeshForTransBeams(m_StartStays.MainSpanSet.GetX1(), Me.m_StartStays.MainSpanSet.GetX2(), Me.m_StartStays.MainSpanSet.NCables, False, True, inDS))
            GMEnt.Add(GetGeomMeshForTransBeams(m_StartStays.MainSpanSet.GetX2(), m_EndStays.MainSpanSet.GetX2(), 3, False, True, inDS))

            GMEnt.Add(GetGeomMeshForTransBeams(m_EndStays.MainSpanSet.GetX2(), Me.m_EndStays.MainSpanSet.GetX1(), m_EndStays.MainSpanSet.NCables, False, True, inDS))
            GMEnt.Add(GetGeomMeshForTransBeams(m_EndStays.MainSpanSet.GetX1(), Me.m_EndStays.BackSpanSet.GetX1(), 3, False, True, inDS))
            GMEnt.Add(GetGeomMeshForTransBeams(m_EndStays.BackSpanSet.GetX1(), Me.m_EndStays.BackSpanSet.GetX2(), Me.m_EndStays.BackSpanSet.NCables, False, True, inDS))

            GMEnt.Add(GetGeomMeshForTransBeams(m_EndStays.BackSpanSet.GetX2(), Me.m_CLPath.Points(lN).X, 3, False, True, inDS))

        End If

        Return GMEnt
    End Function

    ''' <summary>
    ''' Places inNBeams transverse beams evenly from inX1 to inX2. A beam is put at inX1 only
    ''' when inAddAtStart is set, and at inX2 only when inAddAtEnd is set.
    ''' </summary>
    Private Function GetGeomMeshForTransBeams(ByVal inX1 As Double, ByVal inX2 As Double, ByVal inNBeams As Integer, ByVal inAddAtStart As Boolean, ByVal inAddAtEnd As Boolean, ByVal inDS As cDisplaySettings) As cGMEntities
        ''Creates the geometeric mesh for the transverse beams
        Dim GMEnt As New cGMEntities(0)

        ' Even spacing over inNBeams stations including both ends. For inX1 = 0, inX2 = 100 and 3
        ' beams, the stations are 0, 50 and 100.
        Dim lS As Double = (inX2 - inX1) / (inNBeams - 1)
        Dim lZ As List(Of Double) = New List(Of Double)
        ' The beam spans between the two girder centre lines, the same length as GetTransomLength.
        Dim lL As Double = Me.m_Width - 2 * Me.m_GirderFromEdge
        ' The beam centre sits half the beam depth plus half the slab thickness below the first
        ' path point's Z. For Z = 0, depth 1.0 and t1 = 0.25, that gives -0.625.
        Dim lTransBeamCL As Double = Me.m_CLPath(1).Z - m_TransBeamDepth / 2 - m_TopThickness / 2

        ' Interior stations are always drawn. The end stations are drawn only when their flag is
        ' set, so in the 0/50/100 example with inAddAtStart False only 50 and 100 are drawn.
        For i As Integer = 1 To inNBeams
            Dim lAdd As Boolean = False
            If i = 1 And inAddAtStart Then
                lAdd = True
            ElseIf i = inNBeams And inAddAtEnd Then
                lAdd = True
            Else
                lAdd = (i <> 1 AndAlso i <> inNBeams)
            End If
            If lAdd Then
                Dim lX As Double = inX1 + (i - 1) * lS
                Dim lPtsA() As sPoint3D  'Starts with first point with postive X from the start of the center line.

                ' The beam section polygon comes from the base class helper, sized by the beam
                ' width and depth.
                lPtsA = Me.GetPointsForXSSection(m_TransBeamWidth, m_TransBeamDepth)
                Dim PoXS As New sPolygonXS(lPtsA, New sPoint3D(0, 0, 0), New sPoint3D(0, 0, 0), New sPoint3D(0, 0, lL))
                Dim lGMEnt = PoXS.GetLocalMesh(inDS.MeshPrefs)
                ' The section is extruded along local Z, then turned a quarter turn about X so it
                ' lies across the deck. It is then moved to station lX and to the beam's centre
                ' depth.
                lGMEnt.Transform(sMatrix.RotationX(-Math.PI / 2))
                lGMEnt.Move(lX, lL / 2, lTransBeamCL)

                lGMEnt.AssignColor(xApp.DisplaySettings.GetColorForObjectTag(Me, BridgeObjectDisplayTags.Beam))
                GMEnt.Add(lGMEnt)

            End If

        Next

        Return GMEnt
    End Function

    Public Overrides Function GetRightCablePath() As sPoints3D
        ' Lateral offset of a cable plane from the centre line. For W = 10 and L1 = 2 it is 3, so
        ' the right path is at Y - 3 and the left at Y + 3.
        Dim lOffset As Double = Me.m_Width / 2 - Me.m_GirderFromEdge
        Dim lPath = New sPoints3D
        ' Array.Clone gives a new point array for this path, so the loop works on it and not on
        ' m_CLPath's own array.
        lPath.Points = CType(Me.m_CLPath.Points.Clone(), sPoint3D())
        For i As Integer = 1 To lPath.Count
            ''Taking advantage of the fact that m_Centerline path does not change.
            lPath.Points(i).Move(0, -lOffset, 0)
        Next
        Return lPath
    End Function

    Public Overrides Function GetLeftCablePath() As sPoints3D
        ' Same offset as the right path with the opposite sign.
        Dim lOffset As Double = Me.m_Width / 2 - Me.m_GirderFromEdge
        Dim lPath = New sPoints3D
        lPath.Points = CType(Me.m_CLPath.Points.Clone(), sPoint3D())
        For i As Integer = 1 To lPath.Count
            ''Taking advantage of the fact that m_Centerline path does not change.
            lPath.Points(i).Move(0, lOffset, 0)
        Next
        Return lPath
    End Function
    Public Overrides Function GetCenterCablePath() As sPoints3D
        ' A single cable plane follows the centre-line path without any offset.
        Return Me.m_CLPath
    End Function

    ''' <summary>
    ''' Builds the analysis areas region by region. Each call covers one X range with a given number
    ''' of segments and a group label, and numbered suffixes are added per segment. The path must
    ''' have at least five points, because points 2, 4 and 5 are read directly.
    ''' </summary>
    Public Overrides Function GetShellObjects(inOpts As sSAPMeshOptions, inMod As cSapModel) As cSapAreas
        ' m_MeshL is read only after SetDfeaultMeshParam runs. It is the largest element length
        ' allowed along X.
        SetDfeaultMeshParam()
        Dim lMeshL As Double = m_MeshL
        Dim lSAPPropsObjs As New cSapAreas
        ' Every group name starts with the stage group name, so all areas of this deck can be
        ' traced to its stage.
        Dim lBaseGroup As String = Me.StageGroup.Name
        'Start Bent object.
        lSAPPropsObjs.AddRange(GetAreaObjectsInRange(Me.m_StartStays.BackSpanSet.GetX1(), m_CLPath(2).X, 1, lMeshL, lBaseGroup & " On P1"))
        ' The two ranges around path point 2 both use the " On P1" label, so they share group
        ' names "... On P1-1".
        lSAPPropsObjs.AddRange(GetAreaObjectsInRange(m_CLPath(2).X, Me.m_StartStays.MainSpanSet.GetX1(), 1, lMeshL, lBaseGroup & " On P1"))

        ' A cable set gets NCables - 1 segments, one per gap between stations. The set therefore
        ' needs at least two cables, since zero segments would divide by zero in
        ' GetAreaObjectsInRange.
        lSAPPropsObjs.AddRange(GetAreaObjectsInRange(Me.m_StartStays.BackSpanSet.GetX1(), Me.m_StartStays.BackSpanSet.GetX2(), m_StartStays.BackSpanSet.NCables - 1, lMeshL, lBaseGroup & " P1 Left"))
        ' This range may run toward smaller X. GetAreaObjectsInRange flips its step sign, so the
        ' reversed order is handled.
        lSAPPropsObjs.AddRange(GetAreaObjectsInRange(Me.m_StartStays.BackSpanSet.GetX2(), m_CLPath.Points(1).X, 1, lMeshL, lBaseGroup & " P1 Left Approach"))

        lSAPPropsObjs.AddRange(GetAreaObjectsInRange(Me.m_StartStays.MainSpanSet.GetX1(), Me.m_StartStays.MainSpanSet.GetX2(), m_StartStays.MainSpanSet.NCables - 1, lMeshL, lBaseGroup & " P1 Right"))
        'Bent 2
        lSAPPropsObjs.AddRange(GetAreaObjectsInRange(Me.m_EndStays.MainSpanSet.GetX1(), m_CLPath(4).X, 1, lMeshL, lBaseGroup & " On P2"))
        lSAPPropsObjs.AddRange(GetAreaObjectsInRange(m_CLPath(4).X, Me.m_EndStays.BackSpanSet.GetX1(), 1, lMeshL, lBaseGroup & " On P2"))
        lSAPPropsObjs.AddRange(GetAreaObjectsInRange(Me.m_EndStays.MainSpanSet.GetX1(), Me.m_EndStays.MainSpanSet.GetX2(), m_EndStays.MainSpanSet.NCables - 1, lMeshL, lBaseGroup & " P2 Left"))
        lSAPPropsObjs.AddRange(GetAreaObjectsInRange(Me.m_EndStays.BackSpanSet.GetX1(), Me.m_EndStays.BackSpanSet.GetX2(), m_EndStays.BackSpanSet.NCables - 1, lMeshL, lBaseGroup & " P2 Right"))
        lSAPPropsObjs.AddRange(GetAreaObjectsInRange(Me.m_EndStays.BackSpanSet.GetX2(), m_CLPath.Points(5).X, 1, lMeshL, lBaseGroup & " P2 Right Approach"))
        ' A single segment covers the gap between the start and end main-span sets.
        lSAPPropsObjs.AddRange(GetAreaObjectsInRange(Me.m_StartStays.MainSpanSet.GetX2(), Me.m_EndStays.MainSpanSet.GetX2(), 1, lMeshL, lBaseGroup & " Main Gap"))

        ' Transverse beams reuse the same ranges and labels as the slab, so each beam joins the
        ' group of the slab segment it starts.
        If (m_AddTransBeams) Then

            'Start Bent normal beams
            lSAPPropsObjs.AddRange(GetAreaObjectsForTransBeams(Me.m_StartStays.BackSpanSet.GetX1(), m_CLPath(2).X, 1, lMeshL, lBaseGroup & " On P1"))
            lSAPPropsObjs.AddRange(GetAreaObjectsForTransBeams(m_CLPath(2).X, Me.m_StartStays.MainSpanSet.GetX1(), 1, lMeshL, lBaseGroup & " On P1"))

            lSAPPropsObjs.AddRange(GetAreaObjectsForTransBeams(Me.m_StartStays.BackSpanSet.GetX1(), Me.m_StartStays.BackSpanSet.GetX2(), m_StartStays.BackSpanSet.NCables - 1, lMeshL, lBaseGroup & " P1 Left"))
            lSAPPropsObjs.AddRange(GetAreaObjectsForTransBeams(Me.m_StartStays.BackSpanSet.GetX2(), m_CLPath.Points(1).X, 1, lMeshL, lBaseGroup & " P1 Left Approach"))

            lSAPPropsObjs.AddRange(GetAreaObjectsForTransBeams(Me.m_StartStays.MainSpanSet.GetX1(), Me.m_StartStays.MainSpanSet.GetX2(), m_StartStays.MainSpanSet.NCables - 1, lMeshL, lBaseGroup & " P1 Right"))
            'Bent 2 normal beams
            lSAPPropsObjs.AddRange(GetAreaObjectsForTransBeams(Me.m_EndStays.MainSpanSet.GetX1(), m_CLPath(4).X, 1, lMeshL, lBaseGroup & " On P2"))
            lSAPPropsObjs.AddRange(GetAreaObjectsForTransBeams(m_CLPath(4).X, Me.m_EndStays.BackSpanSet.GetX1(), 1, lMeshL, lBaseGroup & " On P2"))
            lSAPPropsObjs.AddRange(GetAreaObjectsForTransBeams(Me.m_EndStays.MainSpanSet.GetX1(), Me.m_EndStays.MainSpanSet.GetX2(), m_EndStays.MainSpanSet.NCables - 1, lMeshL, lBaseGroup & " P2 Left"))
            lSAPPropsObjs.AddRange(GetAreaObjectsForTransBeams(Me.m_EndStays.BackSpanSet.GetX1(), Me.m_EndStays.BackSpanSet.GetX2(), m_EndStays.BackSpanSet.NCables - 1, lMeshL, lBaseGroup & " P2 Right"))
            lSAPPropsObjs.AddRange(GetAreaObjectsForTransBeams(Me.m_EndStays.BackSpanSet.GetX2(), m_CLPath.Points(5).X, 1, lMeshL, lBaseGroup & " P2 Right Approach"))
            lSAPPropsObjs.AddRange(GetAreaObjectsForTransBeams(Me.m_StartStays.MainSpanSet.GetX2(), Me.m_EndStays.MainSpanSet.GetX2(), 1, lMeshL, lBaseGroup & " Main Gap"))
        End If
        Return lSAPPropsObjs
    End Function

    ''' <summary>
    ''' Each segment is split into equal pieces no longer than inDLMax. For inX1 = 0, inX2 = 30,
    ''' inNSeg = 2 and inDLMax = 4: lL = 15, lNDiv = ceil(3.75) = 4 and lDL = 3.75. Each piece
    ''' produces four slab areas and two girder areas, plus one if the centre girder is on, so 48
    ''' areas in that example.
    ''' </summary>
    Private Function GetAreaObjectsInRange(ByVal inX1 As Double, ByVal inX2 As Double, ByVal inNSeg As Integer, ByVal inDLMax As Double, ByVal inGroupID As String) As cSapAreas
        ''Gets the list of area objects for the girders
        Dim lSapObjs As New cSapAreas
        ' inNSeg and inDLMax must both be positive. They are divisors, and a zero would give an
        ' infinite length that CInt cannot convert.
        Dim lL As Double = Math.Abs(inX2 - inX1) / inNSeg
        Dim lNDiv As Integer = 1
        ' A segment already shorter than the limit stays as one piece.
        If lL > inDLMax Then lNDiv = CInt(Math.Ceiling(lL / inDLMax))
        Dim lDL As Double = lL / lNDiv
        ' A reversed range walks toward smaller X with the same piece length.
        If (inX2 < inX1) Then lDL = -lDL
        Dim lZ As Double = Me.m_CLPath(1).Z
        Dim lX1 = inX1
        Dim lX2 = inX1
        ' Every piece in segment i gets the group inGroupID-i, so one segment's areas can be
        ' selected together.
        For i As Integer = 1 To inNSeg
            Dim lGroupID As String = inGroupID & "-" & i.ToString()
            For j As Integer = 1 To lNDiv
                lX2 = lX1 + lDL
                ' Transverse stations from the left edge to the right edge: W/2, the left girder
                ' line, the centre line, the right girder line and -W/2. The four gaps between
                ' them become the slab strips.
                Dim lY(5) As Double
                lY(1) = m_Width / 2
                lY(2) = lY(1) - m_GirderFromEdge
                lY(3) = 0
                lY(4) = -(m_Width / 2 - m_GirderFromEdge)
                lY(5) = -m_Width / 2

                ' Four horizontal slab strips at the deck reference Z, each with the slab
                ' thickness at all four corners.
                For k As Integer = 1 To 4
                    ' top slab, typically on lower face
                    Dim lPts As New List(Of sPoint3D)
                    Dim lT(3) As Double
                    lPts.Add(New sPoint3D(lX1, lY(k), lZ))
                    lPts.Add(New sPoint3D(lX1, lY(k + 1), lZ))
                    lPts.Add(New sPoint3D(lX2, lY(k + 1), lZ))
                    lPts.Add(New sPoint3D(lX2, lY(k), lZ))
                    lT(0) = m_TopThickness
                    lT(1) = m_TopThickness
                    lT(2) = m_TopThickness
                    lT(3) = m_TopThickness

                    Dim lSR As New cSapArea(lPts, lT, "", m_Material, Me.Name + "-TopSlab")
                    lSR.AddGroup(lGroupID)
                    lSapObjs.Add(lSR)
                Next
                Dim lPts1 As List(Of sPoint3D)
                Dim lT1() As Double
                'Longitudinal girders
                lPts1 = New List(Of sPoint3D)
                lT1 = New Double(3) {}
                ' The girder is a vertical area in the plane of the girder line, running from Z -
                ' D up to Z with the web width as its thickness.
                lPts1.Add(New sPoint3D(lX1, lY(2), lZ - m_Depth)) 'left edge
                lPts1.Add(New sPoint3D(lX2, lY(2), lZ - m_Depth)) 'left edge + g width
                lPts1.Add(New sPoint3D(lX2, lY(2), lZ)) 'left edge + g width
                lPts1.Add(New sPoint3D(lX1, lY(2), lZ)) 'left edge + g width
                ' the sense of a link always left to right, bottom to top
                lT1(0) = m_GirderWidth
                lT1(1) = m_GirderWidth
                lT1(2) = m_GirderWidth
                lT1(3) = m_GirderWidth
                Dim lSR2 As New cSapArea(lPts1, lT1, "", m_Material, Me.Name + "-Girder")
                lSR2.AddGroup(lGroupID)
                lSapObjs.Add(lSR2)
                'Girder at right edge.
                lPts1 = New List(Of sPoint3D)
                lT1 = New Double(3) {}
                lT1(0) = m_GirderWidth
                lT1(1) = m_GirderWidth
                lT1(2) = m_GirderWidth
                lT1(3) = m_GirderWidth
                lPts1.Add(New sPoint3D(lX1, lY(4), lZ - m_Depth)) 'left edge
                lPts1.Add(New sPoint3D(lX2, lY(4), lZ - m_Depth)) 'left edge + g width
                lPts1.Add(New sPoint3D(lX2, lY(4), lZ)) 'left edge + g width
                lPts1.Add(New sPoint3D(lX1, lY(4), lZ)) 'left edge + g width

                lSR2 = New cSapArea(lPts1, lT1, "", m_Material, Me.Name + "-Girder")
                lSR2.AddGroup(lGroupID)
                lSapObjs.Add(lSR2)

                ' The optional third girder sits at Y = 0 and uses the same web width and depth.
                If m_AddGirterAtCLine Then
                    lPts1 = New List(Of sPoint3D)
                    lT1 = New Double(3) {}
                    lT1(0) = m_GirderWidth
                    lT1(1) = m_GirderWidth
                    lT1(2) = m_GirderWidth
                    lT1(3) = m_GirderWidth
                    lPts1.Add(New sPoint3D(lX1, 0, lZ - m_Depth)) 'left edge
                    lPts1.Add(New sPoint3D(lX2, 0, lZ - m_Depth)) 'left edge + g width
                    lPts1.Add(New sPoint3D(lX2, 0, lZ)) 'left edge + g width
                    lPts1.Add(New sPoint3D(lX1, 0, lZ)) 'left edge + g width

                    lSR2 = New cSapArea(lPts1, lT1, "", m_Material, Me.Name + "-Girder")
                    lSR2.AddGroup(lGroupID)
                    lSapObjs.Add(lSR2)

                End If

                ' The next piece starts where this one ended, so pieces stay continuous across
                ' segment boundaries.
                lX1 = lX2

            Next

        Next

        Return lSapObjs
    End Function

    ''' <summary>
    ''' Places one transverse beam at the start of each segment. The station inX2 itself gets no
    ''' beam, so for 0 to 30 with 3 segments the beams are at 0, 10 and 20.
    ''' </summary>
    Private Function GetAreaObjectsForTransBeams(ByVal inX1 As Double, ByVal inX2 As Double, ByVal inNSeg As Integer, ByVal inDLMax As Double, ByVal inGroupID As String) As cSapAreas
        ''Gets beams added at cable locations
        Dim lSapObjs As New cSapAreas
        Dim lL As Double = Math.Abs(inX2 - inX1) / inNSeg
        Dim lNDiv As Integer = 1
        ' Each segment always has one division here. The inDLMax argument does not split beams.
        Dim lDL As Double = lL / lNDiv
        If (inX2 < inX1) Then lDL = -lDL
        Dim lZ As Double = Me.m_CLPath(1).Z
        Dim lX1 = inX1
        For i As Integer = 1 To inNSeg
            Dim lGroupID As String = inGroupID & "-" & i.ToString()
            For j As Integer = 1 To lNDiv
                Dim lY(3) As Double
                lY(1) = m_Width / 2 - m_GirderFromEdge
                lY(2) = 0
                lY(3) = -(m_Width / 2 - m_GirderFromEdge)

                ' Each beam is two vertical areas in the Y-Z plane at station lX1, from one girder
                ' line to the centre line and from the centre line to the other girder line. They
                ' run from Z down by the beam depth, with the beam width as thickness.
                For k As Integer = 1 To 2
                    ' typically on lower face
                    Dim lPts As New List(Of sPoint3D)
                    Dim lT(3) As Double
                    lPts.Add(New sPoint3D(lX1, lY(k), lZ))
                    lPts.Add(New sPoint3D(lX1, lY(k + 1), lZ))
                    lPts.Add(New sPoint3D(lX1, lY(k + 1), lZ - m_TransBeamDepth))
                    lPts.Add(New sPoint3D(lX1, lY(k), lZ - m_TransBeamDepth))
                    lT(0) = m_TransBeamWidth
                    lT(1) = m_TransBeamWidth
                    lT(2) = m_TransBeamWidth
                    lT(3) = m_TransBeamWidth

                    Dim lSR As New cSapArea(lPts, lT, "", m_Material, Me.Name + "-TopSlab")
                    lSR.AddGroup(lGroupID)
                    lSapObjs.Add(lSR)

                Next
                ' Steps by the signed segment length, so reversed ranges move toward smaller X.
                lX1 = lX1 + lDL

            Next

        Next

        Return lSapObjs
    End Function

    Private Function GetFrameObjectsInRange(ByVal inX1 As Double, ByVal inX2 As Double, ByVal inNSeg As Integer, ByVal inDLMax As Double, ByVal inGroupID As String) As cSAPFrames
        Return New cSAPFrames
    End Function

    Public Overrides Function GetTransomLength() As Double
        ' Distance between the two girder centre lines. For W = 10 and L1 = 2 it is 6, which
        ' equals twice the cable offset.
        Return Me.m_Width - 2 * m_GirderFromEdge
    End Function
    <Browsable(False)>
    Public Overrides Property SubPropertyObjects As List(Of cSubProperyObject)
        Get
            ' Each read builds a fresh tab object bound to this deck. Assignments to this property
            ' are ignored.
            Return New List(Of cSubProperyObject) From {
                New cTabProperties(Me, "Properties")
            }
        End Get
        Set
        End Set
    End Property

    ''' <summary>
    ''' Provides a class specific name sorter.
    ''' </summary>
    Public Class PropertyNameSorter : Inherits cPropertyNameSorterBase
        ''' <summary>
        ''' Creates and initializes the name sorter.
        ''' </summary>
        Public Sub New()
            ' The deck's own property list has no preferred order. The editable properties live on
            ' the tab object, which has its own sorter.
            SortOrder = {
             }
        End Sub
    End Class

    ''' <summary>
    ''' Provides a way to specify the description attribute text for properties in this class.
    ''' </summary>
    Public Class cDescriptionAttribute : Inherits cDescriptionAttributeBase
        ''' <summary>
        ''' Creates and initializes the description attribute.
        ''' </summary>
        ''' <param name="Description">The description of the class or property.</param>
        Public Sub New(ByVal Description As String)
            ' Inside this class the short attribute name cDescription resolves to this nested
            ' type. Its MyType below ties the text to cGirderSlabDeck.
            MyBase.New(Description)
        End Sub
        ''' <summary>
        ''' Provides the type for the base class.
        ''' </summary>
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cGirderSlabDeck)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Provides a way to specify the category attribute text for properties in this class.
    ''' </summary>
    Public Class cCategoryAttribute : Inherits cCategoryAttributeBase
        ''' <summary>
        ''' Creates and initializes the category attribute.
        ''' </summary>
        ''' <param name="CategoryData">The name of the category and the sorting order if greater than zero or 
        ''' less than zero.  This value must be of the form "CategoryName\Sort Order" (i.e. "Joint Springs\5").</param>
        ''' <remarks>The CategoryName is the name of a category localized in the resource table ZENLELIXDefinesI18N with 
        ''' the prefix s_cat_.  The sorting order is just a number which may be positive or negative. The number just 
        ''' needs to be consistent throughout the class for all of the categories.</remarks>
        Public Sub New(ByVal CategoryData As String)
            MyBase.New(CategoryData)
        End Sub
        ''' <summary>
        ''' Provides the type for the base class.
        ''' </summary>
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cGirderSlabDeck)
            End Get
        End Property
        ''' <summary>
        ''' Provides the Categories Description.
        ''' </summary>
        Public ReadOnly Property Description As String
            Get
                ' Looks up the localized category text using the category name and this type's
                ' full name.
                Return cI18N.GT(Me.Category, MyType.FullName)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Provides a way to specify the display name attribute text for properties in this class.
    ''' </summary>
    Public Class cDisplayNameAttribute : Inherits cDisplayNameAttributeBase
        ''' <summary>
        ''' Creates and initializes the display name attribute.
        ''' </summary>
        ''' <param name="DisplayText">The text to be displayed for the property.</param>
        Public Sub New(ByVal DisplayText As String)
            MyBase.New(DisplayText)
        End Sub
        ''' <summary>
        ''' Provides the type for the base class.
        ''' </summary>
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cGirderSlabDeck)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Declares user-table fields for properties of this class. The field name, visibility and
    ''' repeat flag go to the base attribute unchanged.
    ''' </summary>
    Public Class cUserTableAttribute : Inherits cUserTableAttributeBase
        Public Sub New(ByVal DefaultUserFieldName As String, ByVal ShowField As Boolean, Optional ByVal RepeatFieldAtTableBreaks As Boolean = False)
            MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
        End Sub
        ''' <summary>
        ''' Provides the type for the base class.
        ''' </summary>
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cGirderSlabDeck)
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Provides the property tab.
    ''' </summary>
    <TypeConverter(GetType(cGirderSlabDeck.cTabProperties.PropertyNameSorter))>
    Private Class cTabProperties : Inherits cSubProperyObject
        ''' <summary>
        ''' The number after the backslash orders the categories in the grid, so General, Overall
        ''' Dimensions, Longitudinal Girder and Transverse Beams use 4, 3, 2 and 1.
        ''' </summary>
        Protected Const CategoryGeneral As String = "General\4"
        ''Categories
        Protected Const CategoryDimensions As String = "Overall Dimensions\3"
        Protected Const CategoryGirder As String = "Longitudinal Girder\2"
        Protected Const CategoryTransverseBeams As String = "Transverse Beams\1"

        ''' <summary>
        ''' Provides a way to specify the display name attribute text for properties in this class.
        ''' </summary>
        Public Class cDisplayNameAttribute : Inherits cDisplayNameAttributeBase
            ''' <summary>
            ''' Creates and initializes the display name attribute.
            ''' </summary>
            ''' <param name="DisplayText">The text to be displayed for the property.</param>
            Public Sub New(ByVal DisplayText As String)
                MyBase.New(DisplayText)
            End Sub
            ''' <summary>
            ''' Provides the type for the base class.
            ''' </summary>
            Protected Overrides ReadOnly Property MyType As Type
                Get
                    ' Within cTabProperties, cDisplayName resolves to this inner type bound to
                    ' cTabProperties. cCategory and cDescription still resolve to the outer
                    ' class's nested attributes bound to cGirderSlabDeck.
                    Return GetType(cTabProperties)
                End Get
            End Property
        End Class


        ''' <summary>
        ''' The deck that every property of this tab reads from and writes to.
        ''' </summary>
        <Browsable(False)>
        Public Property Parent() As cGirderSlabDeck


        Public Sub New(ByVal inObj As cGirderSlabDeck, ByVal inCap As String)
            ''Initiaizes the proeprty display and set chage handlers.
            ''Links the display object
            Me.Parent = inObj
            Me.Caption = inCap
            ' Parent must be set first, because UpdateBrowsableProperties reads
            ' Parent.AddTransBeams.
            UpdateBrowsableProperties()
        End Sub

        ''' <summary>
        ''' Hidden from the grid, but still passes the colour through to the deck.
        ''' </summary>
        <Browsable(False)>
        <[ReadOnly](False)>
        <cCategory(CategoryGeneral)>
        <cDisplayName("Color")>
        <cDescriptionAttribute("Display Color.")>
        Public Property DisplayColor As Color
            Get
                Return Me.Parent.DisplayColor
            End Get
            Set
                Me.Parent.DisplayColor = value
            End Set
        End Property
        ''' <summary>
        ''' Returning False tells the property grid that the value never differs from its default,
        ''' so the grid does not show it as changed.
        ''' </summary>
        Private Function ShouldSerializeDisplayColor() As Boolean
            Return False
        End Function
        ''' <summary>
        ''' Shown but not editable in this tab. The enum converter supplies the display text.
        ''' </summary>
        <Browsable(True)>
        <[ReadOnly](True)>
        <cCategory(CategoryGeneral)>
        <cDisplayName("Deck Type")>
        <cDescriptionAttribute("Type of deck.")>
        <TypeConverter(GetType(cEnumTypeConverter))>
        Public Property DeckType() As BridgeDeckXSTypes
            Get
                Return Me.Parent.DeckType
            End Get
            Set
                Me.Parent.DeckType = value
            End Set
        End Property
        Private Function ShouldSerializeDeckType() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Width and depth are shown read-only in this tab. They belong to the base deck and feed
        ''' the profile, cable offsets and slab strip stations.
        ''' </summary>
        <Browsable(True)>
        <[ReadOnly](True)>
        <cCategory(CategoryDimensions)>
        <cDisplayName("Total Width, W")>
        <cDescription("Total width of the deck.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(cGlobalConverter))>
        Public Property Width() As Double
            Get
                Return Me.Parent.Width
            End Get
            Set(value As Double)
                Me.Parent.Width = value
            End Set
        End Property
        Private Function ShouldSerializeWidth() As Boolean
            Return False
        End Function

        <Browsable(True)>
        <[ReadOnly](True)>
        <cCategory(CategoryDimensions)>
        <cDisplayName("Total Depth, D")>
        <cDescription("Total depth of the deck.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(cGlobalConverter))>
        Public Property Depth() As Double
            Get
                Return Me.Parent.Depth
            End Get
            Set(value As Double)
                Me.Parent.Depth = value
            End Set
        End Property
        Private Function ShouldSerializeDepth() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Editable, and sent straight to the deck without any range check.
        ''' </summary>
        <Browsable(True)>
        <[ReadOnly](False)>
        <cCategory(CategoryDimensions)>
        <cDisplayName("Top Thickness, t1")>
        <cDescription("Thickness of deck slab.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(cGlobalConverter))>
        Public Property TopThickness() As Double
            Get
                Return Me.Parent.TopThickness
            End Get
            Set(value As Double)
                Me.Parent.TopThickness = value
            End Set
        End Property
        Private Function ShouldSerializeTopThickness() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' The value sets the cable plane positions as well as the girder lines, so changing it
        ''' moves the cables.
        ''' </summary>
        <Browsable(True)>
        <[ReadOnly](False)>
        <cCategory(CategoryGirder)>
        <cDisplayName("Girder From Edge, L1")>
        <cDescription("Center line distance of main girder from edge of the deck. Cables are connected to the main girder.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(cGlobalConverter))>
        Public Property GirderFromEdge() As Double
            Get
                Return Me.Parent.GirderFromEdge
            End Get
            Set(value As Double)
                Me.Parent.GirderFromEdge = value
            End Set
        End Property
        Private Function ShouldSerializeGirderFromEdge() As Boolean
            Return False
        End Function

        <Browsable(True)>
        <[ReadOnly](False)>
        <cCategory(CategoryGirder)>
        <cDisplayName("Girder Width, t2")>
        <cDescription("The web width of the main girder.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(cGlobalConverter))>
        Public Property GirderWidth() As Double
            Get
                Return Me.Parent.GirderWidth
            End Get
            Set(value As Double)
                Me.Parent.GirderWidth = value
            End Set
        End Property
        Private Function ShouldSerializeGirderWidth() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' A Yes/No flag for the centre girder. Only the analysis areas read it.
        ''' </summary>
        <Browsable(True)>
        <[ReadOnly](False)>
        <cCategory(CategoryGirder)>
        <cDisplayName("Add Girder on Centerline")>
        <cDescription("Option to add girder at deck centerline. May be needed for single plane of cables.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(cYesNoTypeConverter))>
        <cUnit(ZenvoTia.cDisplayUnit.eType.YesNo)>
        Public Property AddGirderCL() As Boolean
            Get
                Return Me.Parent.AddGirderAtCL
            End Get
            Set(value As Boolean)
                Me.Parent.AddGirderAtCL = value
                ' Visibility is refreshed after each change, so the grid shows the current state.
                UpdateBrowsableProperties()
            End Set
        End Property
        Private Function ShouldSerializeAddGirderCL() As Boolean
            Return False
        End Function
        ''' <summary>
        ''' Shown read-only here. Its setter still refreshes which beam dimensions are shown.
        ''' </summary>
        <Browsable(True)>
        <[ReadOnly](True)>
        <cCategory(CategoryTransverseBeams)>
        <cDisplayName("Add Transverse Beams")>
        <cDescription("Option to add transverse beams.  Beams are added at cable locations.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(cYesNoTypeConverter))>
        <cUnit(ZenvoTia.cDisplayUnit.eType.YesNo)>
        Public Property AddTransBeams() As Boolean
            Get
                Return Me.Parent.AddTransBeams
            End Get
            Set(value As Boolean)
                Me.Parent.AddTransBeams = value
                ' Turning beams on or off shows or hides the beam width and depth rows.
                UpdateBrowsableProperties()
            End Set
        End Property
        Private Function ShouldSerializeAddTransBeams() As Boolean
            Return False
        End Function

        <Browsable(True)>
        <[ReadOnly](False)>
        <cCategory(CategoryTransverseBeams)>
        <cDisplayName("Transverse Beam Width, B1")>
        <cDescription("The web width of the transverse beams.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(cGlobalConverter))>
        Public Property TransBeamWidth() As Double
            Get
                Return Me.Parent.TransBeamWidth
            End Get
            Set(value As Double)
                Me.Parent.TransBeamWidth = value
            End Set
        End Property
        Private Function ShouldSerializeTransBeamWidth() As Boolean
            Return False
        End Function

        <Browsable(True)>
        <[ReadOnly](False)>
        <cCategory(CategoryTransverseBeams)>
        <cDisplayName("Transverse Beam Depth, D2")>
        <cDescription("The depth of the transverse beams, including deck slab.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(cGlobalConverter))>
        Public Property TransBeamDepth() As Double
            Get
                Return Me.Parent.TransBeamDepth
            End Get
            Set(value As Double)
                Me.Parent.TransBeamDepth = value
            End Set
        End Property
        Private Function ShouldSerializeTransBeamDepth() As Boolean
            Return False
        End Function

        Friend Overrides Sub UpdateBrowsableProperties()
            ''Determines the browsability of the properties
            MyBase.UpdateBrowsableProperties()
            ' Beam width and depth are visible only while transverse beams are enabled. The other
            ' properties keep the visibility the base sets.
            Dim AddTrans As Boolean = Me.Parent.AddTransBeams
            SetBrowsable("TransBeamWidth", AddTrans)
            SetBrowsable("TransBeamDepth", AddTrans)
        End Sub

        ''' <summary>
        ''' Provides a class specific name sorter.
        ''' </summary>
        Public Class PropertyNameSorter : Inherits cPropertyNameSorterBase
            ''' <summary>
            ''' Creates and initializes the name sorter.
            ''' </summary>
            Public Sub New()
                ' Fixes the grid order to match the drawing labels. The lambdas give each property
                ' name from the property itself, so a renamed property still matches its sort
                ' entry.
                SortOrder = {
                    GetPropertyName(Function(obj As cTabProperties) obj.DisplayColor),
                    GetPropertyName(Function(obj As cTabProperties) obj.DeckType),
                    GetPropertyName(Function(obj As cTabProperties) obj.Width),
                    GetPropertyName(Function(obj As cTabProperties) obj.Depth),
                    GetPropertyName(Function(obj As cTabProperties) obj.TopThickness),
                    GetPropertyName(Function(obj As cTabProperties) obj.GirderFromEdge),
                    GetPropertyName(Function(obj As cTabProperties) obj.GirderWidth),
                    GetPropertyName(Function(obj As cTabProperties) obj.AddGirderCL),
                    GetPropertyName(Function(obj As cTabProperties) obj.AddTransBeams),
                    GetPropertyName(Function(obj As cTabProperties) obj.TransBeamWidth),
                    GetPropertyName(Function(obj As cTabProperties) obj.TransBeamDepth)
               }
            End Sub
        End Class
    End Class

End Class
