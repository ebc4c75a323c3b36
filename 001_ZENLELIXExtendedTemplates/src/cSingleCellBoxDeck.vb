' Models a single-cell box-girder bridge deck. It keeps the box cross-section dimensions, saves
' and loads them, and turns them into a display mesh, cable paths along the web lines and
' structural shell area objects. InitializeMeFrom applies defaults based on the database length
' unit whenever it is not copying from another deck of this type. GetShellObjects cuts the deck
' along x into ranges bounded by the stay sets and the centerline points. GetAreaObjectsInRange
' sweeps a set of tagged cross-section lines over each range, and GetShellthickness turns each
' line's tag into corner thicknesses. A nested cTabProperties object, built fresh by
' SubPropertyObjects, exposes the dimensions to a property grid in a fixed order.
Imports System.ComponentModel
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil
Imports ZENLELIX.NAUtil.Common
Imports ZENLELIX.NAUtil.Gr3D
Imports System.Drawing.Design

''' <summary>
''' Property order in a grid comes from the nested PropertyNameSorter, and the class ID attribute
''' gives the type a fixed identifier string.
''' </summary>
<TypeConverter(GetType(cSingleCellBoxDeck.PropertyNameSorter))>
<cClassIDAttribute("ad6bdf1c-4de7-4a77-8012-30e3b2c96d61")>
Public Class cSingleCellBoxDeck
    Inherits cBridgeDeck
    ''' <summary>
    ''' Stream format version written by WriteSelf; ReadSelf accepts versions 1 up to this value.
    ''' </summary>
    Private Const s_ClassVersion As Integer = 2

    ''' <summary>
    ''' Distance from the deck edge to the web centerline. W/2 minus this value is the web's offset
    ''' from the deck centerline, used for the cable paths and the shell section.
    ''' </summary>
    Private m_WebFromEdge As Double
    ''' <summary>
    ''' Horizontal run of each inclined web: the web bottom sits this far further inward than its
    ''' top, both in the display outline and in the shell section.
    ''' </summary>
    Private m_GirderSlope As Double
    ''' <summary>
    ''' Top slab thickness at the deck edge (t1); through m_TopThickness0 it is also the slab
    ''' thickness between the haunches.
    ''' </summary>
    Private m_TopThickness1 As Double
    ''' <summary>
    ''' Top slab thickness where the slab meets the web (t2).
    ''' </summary>
    Private m_TopThickness2 As Double
    ''' <summary>
    ''' Web thickness; it sets the outer web face in the display outline and the shell thickness of
    ''' every web line.
    ''' </summary>
    Private m_GirderWidth As Double
    Private m_BotThickness As Double
    ''' <summary>
    ''' When True, GetAreaObjectsInRange adds a vertical web on the deck centerline.
    ''' </summary>
    Private m_AddGirterAtCLine As Boolean
    ''' <summary>
    ''' Derived: length of the top slab haunch, one quarter of the distance from the centerline to
    ''' the web top. It is recomputed on each GetAreaObjectsInRange call.
    ''' </summary>
    Private m_TopThickL As Double
    ''' <summary>
    ''' Derived: length of the bottom slab haunch, one quarter of the distance from the centerline
    ''' to the web bottom.
    ''' </summary>
    Private m_BotThickL As Double
    ''' <summary>
    ''' Derived copy of TopThickness1, used for the inner top slab.
    ''' </summary>
    Private m_TopThickness0 As Double
    ''' <summary>
    ''' Derived copy of TopThickness2, used at the web end of the top haunch.
    ''' </summary>
    Private m_TopThickness3 As Double
    ''' <summary>
    ''' Derived: 1.25 times BotThickness, the bottom slab thickness at the web; for example 0.25
    ''' gives 0.3125.
    ''' </summary>
    Private m_BotThikness2 As Double

    Public Sub New()
        MyClass.New(True)
    End Sub
    ''' <summary>
    ''' The base is always built with False, and Initialize runs here only when DoInitialize is
    ''' True.
    ''' </summary>
    Public Sub New(ByVal DoInitialize As Boolean)
        MyBase.New(False)
        If DoInitialize Then
            Initialize()
        End If
    End Sub
    'Copyclass constructor
    Public Sub New(value As cSingleCellBoxDeck)
        ' The base skips its own initialization because InitializeMeFrom then fills every field
        ' from value, or applies defaults if value is not a cSingleCellBoxDeck.
        MyBase.New(False)
        InitializeMeFrom(value)
    End Sub

    ''' <summary>
    ''' Builds a default deck through Me.New() and then overwrites the name, material, overall size,
    ''' box dimensions and centerline path. The derived thickness fields are left for
    ''' GetAreaObjectsInRange to compute.
    ''' </summary>
    Public Sub New(ByVal inName As String, ByVal inMat As eStandardMatUsage, ByVal inWidth As Double, ByVal inDepth As Double,
                   ByVal inWebFromEdge As Double, ByVal inGirderSlope As Double, ByVal inTopThickness1 As Double, ByVal inTopThickness2 As Double,
                   ByVal inGirderWidth As Double, ByVal inBotThickness As Double, ByVal inPath As sPoints3D)

        Me.New()
        Name = inName

        m_Material = inMat
        m_Width = inWidth
        m_Depth = inDepth

        m_WebFromEdge = inWebFromEdge
        m_GirderSlope = inGirderSlope
        m_TopThickness1 = inTopThickness1
        m_TopThickness2 = inTopThickness2
        m_GirderWidth = inGirderWidth
        m_BotThickness = inBotThickness

        ' The path is stored as given. Mesh and shell code read its points 1, 2, 4, 5 and its last
        ' point by 1-based index, so it needs at least five points.
        m_CLPath = inPath
    End Sub

    ''' <summary>
    ''' Copies the base state first, then takes this type's fields from inValue when it is a
    ''' cSingleCellBoxDeck. For Nothing or any other type, it applies the unit-based defaults, the
    ''' image name and the box deck type instead. On a copy, ImageName and m_DeckType keep whatever
    ''' the base call set.
    ''' </summary>
    Protected Overrides Sub InitializeMeFrom(ByVal inValue As cModelBase)
        MyBase.InitializeMeFrom(inValue)
        Dim DoInit As Boolean = True
        If inValue IsNot Nothing Then
            Dim val = TryCast(inValue, cSingleCellBoxDeck)
            If val IsNot Nothing Then
                DoInit = False

                ' standard members
                m_WebFromEdge = val.m_WebFromEdge
                m_GirderSlope = val.m_GirderSlope
                m_TopThickness1 = val.m_TopThickness1
                m_TopThickness2 = val.m_TopThickness2
                m_GirderWidth = val.m_GirderWidth
                m_BotThickness = val.m_BotThickness

                ' calculated members
                m_TopThickL = val.m_TopThickL
                m_BotThickL = val.m_BotThickL
                m_TopThickness0 = val.m_TopThickness0
                m_TopThickness3 = val.m_TopThickness3
                m_BotThikness2 = val.m_BotThikness2

                m_AddGirterAtCLine = val.m_AddGirterAtCLine

            End If
        End If
        If DoInit Then
            InitializeDefaultValues()
            Me.ImageName = "Deck_Single_Box"
            m_DeckType = BridgeDeckXSTypes.BoxGirderRC

        End If
    End Sub

    ''' <summary>
    ''' Sets box dimensions and the maximum mesh length from the database length unit. Imperial
    ''' values are in inches, scaled by 1/12 for feet, so WebFromEdge becomes 84/12 = 7 ft. Metric
    ''' values are in metres, scaled by 100 for cm or 1000 for mm, so WebFromEdge becomes 2000 mm. A
    ''' unit matching neither Case leaves the fields unchanged.
    ''' </summary>
    Private Sub InitializeDefaultValues()
        ' Geometric attributes
        Dim multiplier As Double = 1.0#

        Select Case NAUtil.Common.xApp.WorkUnits.DBLengthUnit
            Case eLengthUnitType.Inches, eLengthUnitType.Feet
                If NAUtil.Common.xApp.WorkUnits.DBLengthUnit = eLengthUnitType.Feet Then
                    multiplier = 1 / 12
                Else
                    multiplier = 1.0#
                End If
                m_WebFromEdge = 84.0# * multiplier
                m_GirderSlope = 24 * multiplier
                m_TopThickness1 = 12 * multiplier
                m_TopThickness2 = 12 * multiplier
                m_GirderWidth = 30 * multiplier
                m_BotThickness = 12 * multiplier

                ' Longest allowed shell subsegment along the deck, read through segL in
                ' GetShellObjects.
                m_MeshL = 144 * multiplier

            Case eLengthUnitType.cm, eLengthUnitType.m, eLengthUnitType.Mm
                If NAUtil.Common.xApp.WorkUnits.DBLengthUnit = eLengthUnitType.m Then
                    multiplier = 1.0#
                ElseIf NAUtil.Common.xApp.WorkUnits.DBLengthUnit = eLengthUnitType.cm Then
                    multiplier = 100.0#
                Else
                    multiplier = 1000.0#
                End If

                m_WebFromEdge = 2.0# * multiplier
                m_GirderSlope = 0.5 * multiplier
                m_TopThickness1 = 0.25 * multiplier
                m_TopThickness2 = 0.25 * multiplier
                m_GirderWidth = 0.75 * multiplier
                m_BotThickness = 0.25 * multiplier

                m_MeshL = 4.0# * multiplier
        End Select
    End Sub
    ''' <summary>
    ''' Goes through the copy constructor, so every field, including the derived ones, carries over.
    ''' </summary>
    Public Overrides Function Clone() As cModelBase
        Return New cSingleCellBoxDeck(Me)
    End Function

    ''' <summary>
    ''' Hidden from the grid; cTabProperties exposes this and the other box dimensions instead.
    ''' </summary>
    <Browsable(False)>
    Public Property WebFromEdge() As Double
        Get
            Return m_WebFromEdge
        End Get
        Set(ByVal value As Double)
            m_WebFromEdge = value
        End Set
    End Property

    <Browsable(False)>
    Public Property GirderSlope() As Double
        Get
            Return m_GirderSlope
        End Get
        Set(ByVal value As Double)
            m_GirderSlope = value
        End Set
    End Property

    <Browsable(False)>
    Public Property TopThickness1() As Double
        Get
            Return m_TopThickness1
        End Get
        Set(ByVal value As Double)
            m_TopThickness1 = value
        End Set
    End Property

    ''' <summary>
    ''' Hidden here; cTabProperties.AddGirderCL edits it and then refreshes browsable state.
    ''' </summary>
    <Browsable(False)>
    Public Property AddGirderAtCL() As Boolean
        Get
            Return m_AddGirterAtCLine
        End Get
        Set(ByVal value As Boolean)
            m_AddGirterAtCLine = value
        End Set
    End Property

    <Browsable(False)>
    Public Property TopThickness2() As Double
        Get
            Return m_TopThickness2
        End Get
        Set(ByVal value As Double)
            m_TopThickness2 = value
        End Set
    End Property

    <Browsable(False)>
    Public Property GirderWidth() As Double
        Get
            Return m_GirderWidth
        End Get
        Set(ByVal value As Double)
            m_GirderWidth = value
        End Set
    End Property

    <Browsable(False)>
    Public Property BotThickness() As Double
        Get
            Return m_BotThickness
        End Get
        Set(ByVal value As Double)
            m_BotThickness = value
        End Set
    End Property

    ''' <summary>
    ''' Reads in the order WriteSelf writes: version, this type's fields, then base data. Versions
    ''' outside 1 to s_ClassVersion raise InvalidStreamVersion. A version 1 stream holds none of
    ''' this type's fields, so they keep the values the instance already had before the base data is
    ''' read.
    ''' </summary>
    Protected Overrides Sub ReadSelf(ByVal stream As IStreamRead)
        If stream Is Nothing Then
            Throw New cException(cException.eType.NullStream)
        End If

        With stream
            .ReadStart()
            Dim iVersion As Integer
            .Read("s_ClassVersion", iVersion)

            If (iVersion <= 0) OrElse (iVersion > s_ClassVersion) Then
                Throw New cException(cException.eType.InvalidStreamVersion)
            End If

            If iVersion >= 2 Then
                .Read("WebFromEdge", m_WebFromEdge)
                .Read("GirderSlope", m_GirderSlope)
                .Read("TopThickness1", m_TopThickness1)
                .Read("TopThickness2", m_TopThickness2)
                .Read("GirderWidth", m_GirderWidth)
                .Read("BotThickness", m_BotThickness)
                .Read("AddGirterAtCLine", m_AddGirterAtCLine)
                .Read("TopThickL", m_TopThickL)
                .Read("BotThickL", m_BotThickL)
                .Read("TopThickness0", m_TopThickness0)
                .Read("TopThickness3", m_TopThickness3)
                .Read("BotThikness2", m_BotThikness2)
            End If
            If iVersion <= 2 Then
                MyBase.ReadSelf(stream)
            Else
                Throw New cException(cException.eType.InvalidStreamVersion)
            End If

            .ReadEnd()
        End With
    End Sub

    ''' <summary>
    ''' Writes a start marker, the version, this type's fields in the order ReadSelf expects, the
    ''' base data, and an end marker. Any change to the field order or set needs a new
    ''' s_ClassVersion and a matching branch in ReadSelf.
    ''' </summary>
    Protected Overrides Sub WriteSelf(ByVal stream As IStreamWrite)
        If stream Is Nothing Then
            Throw New cException(cException.eType.NullStream)
        End If

        ' GetType is not overridable, so calling it through MyBase still returns the runtime type
        ' of this instance.
        stream.WriteStart(MyBase.GetType().ToString)
        stream.Write("s_ClassVersion", s_ClassVersion)

        With stream
            .Write("WebFromEdge", m_WebFromEdge)
            .Write("GirderSlope", m_GirderSlope)
            .Write("TopThickness1", m_TopThickness1)
            .Write("TopThickness2", m_TopThickness2)
            .Write("GirderWidth", m_GirderWidth)
            .Write("BotThickness", m_BotThickness)
            .Write("AddGirterAtCLine", m_AddGirterAtCLine)
            ' The derived fields are saved even though GetAreaObjectsInRange recomputes them
            ' before any use.
            .Write("TopThickL", m_TopThickL)
            .Write("BotThickL", m_BotThickL)
            .Write("TopThickness0", m_TopThickness0)
            .Write("TopThickness3", m_TopThickness3)
            .Write("BotThikness2", m_BotThikness2)
            MyBase.WriteSelf(stream)

            .WriteEnd()
        End With
    End Sub

    ''' <summary>
    ''' Builds the display mesh from a closed outer outline of the section in a local plane (x
    ''' across the deck, y upward, top at 0). The outline is extruded from z = 0 to the straight
    ''' distance between the first and last centerline points, then aligned with that chord, so only
    ''' those two path points affect its placement.
    ''' </summary>
    Public Overrides Function GetGeometicMesh(ByVal inDS As cDisplaySettings) As cGMEntities
        ' The shared mesh preferences are tagged as a deck before GetLocalMesh reads them.
        inDS.MeshPrefs.ParentType = "Deck"      'added 4/28/20 to account for not based on parent type
        Dim retValue As New cGMEntities(0)

        ' m_CLPath is 1-based, so its Count is also the index of its last point.
        Dim m_CLPathLenth As Integer = m_CLPath.Count
        Dim len As Double = (New sLine3D(m_CLPath(1), m_CLPath(m_CLPathLenth))).Length
        ' Indexes 1 to 9 are used and index 0 stays unset; point 9 repeats point 1 to close the
        ' outline.
        Dim poly2Dpoints(9) As sPoint3D

        poly2Dpoints(1) = New sPoint3D((-m_Width / 2), 0.0#, 0.0#) ' top left corner
        poly2Dpoints(2) = New sPoint3D((-m_Width / 2), (-m_TopThickness1), 0.0#) ' bottom left of left cantilever
        ' Outer face of the left web: the web centerline at -W/2 + WebFromEdge, less half the web
        ' width. With W = 12, WebFromEdge = 2 and GirderWidth = 0.75, x = -6 + 2 - 0.375 = -4.375.
        poly2Dpoints(3) = New sPoint3D((-m_Width / 2) + m_WebFromEdge - m_GirderWidth / 2, (-m_TopThickness2), 0.0#) ' top of left girder
        ' The web bottom moves inward by GirderSlope: -4.375 + 0.5 = -3.875, at y = -Depth.
        poly2Dpoints(4) = New sPoint3D((-m_Width / 2) + m_WebFromEdge - m_GirderWidth / 2 + m_GirderSlope, (-m_Depth), 0.0#) ' bottom left of left girder
        ' Mirrors point 4 about x = 0; points 5 to 8 trace the right side back up to the top edge.
        poly2Dpoints(5) = New sPoint3D(m_Width / 2 - m_WebFromEdge + m_GirderWidth / 2 - m_GirderSlope, (-m_Depth), 0.0#) ' bottom right corner of right girder
        poly2Dpoints(6) = New sPoint3D(m_Width / 2 - m_WebFromEdge + m_GirderWidth / 2, (-m_TopThickness2), 0.0#)
        poly2Dpoints(7) = New sPoint3D(m_Width / 2, (-m_TopThickness1), 0.0#)
        poly2Dpoints(8) = New sPoint3D(m_Width / 2, 0.0#, 0.0#)
        poly2Dpoints(9) = New sPoint3D((-m_Width / 2), 0.0#, 0.0#)

        ' Mesh the 2D polygon into triangles for display
        Dim xsCentroid As New sPoint3D(0.0#, (-m_Depth / 2), 0.0#)
        ' The two points passed after the centroid set the extrusion along local z, from 0 to len.
        Dim xs As New sPolygonXS(poly2Dpoints, xsCentroid, New sPoint3D(0.0#, 0.0#, 0.0#), New sPoint3D(0.0#, 0.0#, len)) ' xs at abutment
        Dim locXS As cGMEntities = xs.GetLocalMesh(inDS.MeshPrefs)
        'the XS is normal to the bridge deck, assuming that the abutments are at 0 and 1
        locXS.AlignWithLine(m_CLPath(1), m_CLPath(m_CLPathLenth))
        ' color the mesh
        locXS.AssignColor(xApp.DisplaySettings.GetColorForObjectTag(Me, BridgeObjectDisplayTags.Deck))

        retValue.Add(locXS)
        Return retValue
    End Function

    ''' <summary>
    ''' Right cable line: each centerline point is moved by -(W/2 - WebFromEdge) in y, which puts it
    ''' on the right web centerline. With W = 12 and WebFromEdge = 2 the shift is 4. The loop runs
    ''' over the 1-based indexes of a cloned point array.
    ''' </summary>
    Public Overrides Function GetRightCablePath() As sPoints3D
        Dim X As Double = (m_Width / 2) - m_WebFromEdge
        Dim path As New sPoints3D
        path.Points = m_CLPath.Points.Clone
        For i = 1 To path.Count
            path.Points(i).Move(0, -X, 0)
        Next
        Return path
    End Function

    ''' <summary>
    ''' Mirror of GetRightCablePath, moving each point by +X in y onto the left web line.
    ''' </summary>
    Public Overrides Function GetLeftCablePath() As sPoints3D
        Dim X As Double = (m_Width / 2) - m_WebFromEdge
        Dim pathL As New sPoints3D
        pathL.Points = m_CLPath.Points.Clone
        For i = 1 To pathL.Count
            pathL.Points(i).Move(0, X, 0)
        Next
        Return pathL
    End Function

    ''' <summary>
    ''' Returns m_CLPath directly, with no offset or clone step.
    ''' </summary>
    Public Overrides Function GetCenterCablePath() As sPoints3D
        Return m_CLPath
    End Function

    ''' <summary>
    ''' This method is called by the model importer module to import shell objects for this deck class
    ''' </summary>
    ''' <param name="inOpts"></param>
    ''' <param name="inMod"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetShellObjects(ByVal inOpts As sSAPMeshOptions, ByVal inMod As cSapModel) As cSapAreas

        ' Mesh parameters are set first, so m_MeshL holds the value used as the maximum subsegment
        ' length for every range below.
        SetDfeaultMeshParam()
        Dim segL = m_MeshL

        Dim retAreas As New cSapAreas

        ' Each group ID starts with the stage group's name and a range label;
        ' GetAreaObjectsInRange appends -1, -2 and so on for each segment.
        Dim GroupIDStr As String = StageGroup.Name

        ' make area objects for side spans
        retAreas.AddRange(GetAreaObjectsInRange(m_StartStays.BackSpanSet.GetX1, m_CLPath(2).X, 1, segL, GroupIDStr & " On P1"))
        retAreas.AddRange(GetAreaObjectsInRange(m_CLPath(2).X, m_StartStays.MainSpanSet.GetX1, 1, segL, GroupIDStr & " On P1"))

        ' Make area objects between cables in back span
        retAreas.AddRange(GetAreaObjectsInRange(m_StartStays.BackSpanSet.GetX1, m_StartStays.BackSpanSet.GetX2, m_StartStays.BackSpanSet.NCables - 1, segL, GroupIDStr & " P1 Left"))

        ' Make area objects between pylon and back span near the pylon
        retAreas.AddRange(GetAreaObjectsInRange(m_StartStays.BackSpanSet.GetX2, m_CLPath.Points(1).X, 1, segL, GroupIDStr & " P1 Left Approach"))

        ' Make area objects between cables in main span near the left pylon
        retAreas.AddRange(GetAreaObjectsInRange(m_StartStays.MainSpanSet.GetX1, m_StartStays.MainSpanSet.GetX2, m_StartStays.MainSpanSet.NCables - 1, segL, GroupIDStr & " P1 Right"))

        ' make area objects for the second (last) pylon and side span
        ' Make area objects between cables in main span near the right pylon
        retAreas.AddRange(GetAreaObjectsInRange(m_EndStays.MainSpanSet.GetX1, m_CLPath(4).X, 1, segL, GroupIDStr & " On P2"))
        retAreas.AddRange(GetAreaObjectsInRange(m_CLPath(4).X, m_EndStays.BackSpanSet.GetX1, 1, segL, GroupIDStr & " On P2"))
        retAreas.AddRange(GetAreaObjectsInRange(m_EndStays.MainSpanSet.GetX1, m_EndStays.MainSpanSet.GetX2, m_EndStays.MainSpanSet.NCables - 1, segL, GroupIDStr & " P2 Left"))
        retAreas.AddRange(GetAreaObjectsInRange(m_EndStays.BackSpanSet.GetX1, m_EndStays.BackSpanSet.GetX2, m_EndStays.BackSpanSet.NCables - 1, segL, GroupIDStr & " P2 Right"))
        ' Make area objects between pylon and back span near the pylon
        retAreas.AddRange(GetAreaObjectsInRange(m_EndStays.BackSpanSet.GetX2, m_CLPath.Points(5).X, 1, segL, GroupIDStr & " P2 Right Approach"))

        ' Covers the middle of the main span, between the second x limits of the start and end
        ' main-span sets.
        retAreas.AddRange(GetAreaObjectsInRange(m_StartStays.MainSpanSet.GetX2, m_EndStays.MainSpanSet.GetX2, 1, segL, GroupIDStr & " Main Gap"))

        Return retAreas
    End Function

    ''' <summary>
    ''' Splits the x range into inNSeg equal segments and each segment into NumI equal subsegments
    ''' no longer than inDLMax. For every subsegment it sweeps each tagged section line from XStart
    ''' to XTemp, forming one four-corner shell per line. Example: inX1 = 0, inX2 = 300, inNSeg = 2,
    ''' inDLMax = 144 give DL = 150, NumI = ceil(150/144) = 2 and a step of 75, so four subsegments,
    ''' each producing one area per section line.
    ''' </summary>
    Private Function GetAreaObjectsInRange(ByVal inX1 As Double, ByVal inX2 As Double, ByVal inNSeg As Integer, ByVal inDLMax As Double, ByVal inGroupID As String) As cSapAreas

        Dim retAreas As New cSapAreas            'return value

        ' Get length segment 
        Dim DL As Double = Math.Abs(inX2 - inX1) / inNSeg  ' get rough segment length

        ' NumI stays at one subsegment when DL already fits within inDLMax.
        Dim NumI As Integer = 1 ' avoiding a zero divide

        If DL > inDLMax Then
            NumI = Math.Ceiling(DL / inDLMax)
        End If

        Dim Step2 As Double = (DL / NumI)

        ' A reversed range steps toward lower x; DL itself stays positive because of Math.Abs.
        If inX2 < inX1 Then Step2 = -Step2

        ' taper deck thickness
        m_TopThickL = (m_Width * 0.5 - m_WebFromEdge) / 4.0#

        ' Set default slab thickness
        m_BotThickL = (m_Width * 0.5 - m_WebFromEdge - m_GirderSlope) / 4.0#
        m_TopThickness0 = m_TopThickness1
        m_TopThickness3 = m_TopThickness2
        ' The derived fields are written here on every call, so they always follow the current
        ' dimensions before the section lines are built.
        m_BotThikness2 = 1.25 * m_BotThickness

        Dim BridgeWidth As Double = m_Width / 2.0#
        Dim WebFromEdge As Double = m_WebFromEdge

        ' j3 is the web top's distance from the centerline and j4 is the inner end of the top
        ' haunch. With W = 12 and WebFromEdge = 2: j3 = 4, TopThickL = 1, j4 = 3.
        Dim j3 As Double = BridgeWidth - WebFromEdge
        Dim j4 As Double = j3 - m_TopThickL

        ' k3 is the web bottom (j3 less GirderSlope), k4 the inner end of the bottom haunch, k6
        ' the web's offset at mid-depth and k7 the depth. With GirderSlope = 0.5: k3 = 3.5,
        ' BotThickL = 0.875, k4 = 2.625, k6 = 3.75.
        Dim k3 As Double = BridgeWidth - WebFromEdge - m_GirderSlope
        Dim k4 As Double = k3 - m_BotThickL
        Dim k6 As Double = k3 + (j3 - k3) / 2
        Dim k7 As Double = m_Depth

        ' Thicknesses are formatted with the invariant culture so that Val in GetShellthickness,
        ' which reads only a period as the decimal separator, parses them back under any current
        ' culture.
        Dim Thickness0 As String = m_TopThickness0.ToString(System.Globalization.CultureInfo.InvariantCulture)
        Dim Thickness1 As String = m_TopThickness1.ToString(System.Globalization.CultureInfo.InvariantCulture)
        Dim Thickness2 As String = m_TopThickness2.ToString(System.Globalization.CultureInfo.InvariantCulture)
        Dim Thickness3 As String = m_TopThickness3.ToString(System.Globalization.CultureInfo.InvariantCulture)
        Dim Thickness4 As String = m_GirderWidth.ToString(System.Globalization.CultureInfo.InvariantCulture)
        Dim Thickness5 As String = m_BotThickness.ToString(System.Globalization.CultureInfo.InvariantCulture)
        Dim Thickness6 As String = m_BotThikness2.ToString(System.Globalization.CultureInfo.InvariantCulture)

        ' tag line with section thickness
        Dim plnList As New List(Of sLine3D)
        ' Section lines lie in the y-z plane at x = 0, with y across the deck and z downward from
        ' the top. Each tag "a!b" gives the thickness at the line's first point (a) and second
        ' point (b). The cantilever runs from t1 to t2 at the web, the haunch tapers back to
        ' TopThickness1, and the inner slab stays constant.
        plnList.Add(New sLine3D(0, -BridgeWidth, 0, 0, -j3, 0, Thickness1 & "!" & Thickness2))
        plnList.Add(New sLine3D(0, -j3, 0, 0, -j4, 0, Thickness3 & "!" & Thickness0))
        plnList.Add(New sLine3D(0, -j4, 0, 0, 0, 0, Thickness0 & "!" & Thickness0))
        plnList.Add(New sLine3D(0, 0, 0, 0, j4, 0, Thickness0 & "!" & Thickness0))
        plnList.Add(New sLine3D(0, j4, 0, 0, j3, 0, Thickness0 & "!" & Thickness3))
        plnList.Add(New sLine3D(0, j3, 0, 0, BridgeWidth, 0, Thickness2 & "!" & Thickness1))

        ' Each web is two lines meeting at its mid-depth point (k6, -k7/2), with the web width as
        ' a constant thickness.
        plnList.Add(New sLine3D(0, -j3, 0, 0, -k6, -k7 / 2, Thickness4 & "!" & Thickness4))
        plnList.Add(New sLine3D(0, -k6, -k7 / 2, 0, -k3, -k7, Thickness4 & "!" & Thickness4))
        ' The bottom slab runs from 1.25 times BotThickness at the web to BotThickness at the
        ' inner end of the haunch, and stays constant across the middle.
        plnList.Add(New sLine3D(0, -k3, -k7, 0, -(k4), -k7, Thickness6 & "!" & Thickness5))
        plnList.Add(New sLine3D(0, -(k4), -k7, 0, 0, -k7, Thickness5 & "!" & Thickness5))
        plnList.Add(New sLine3D(0, 0, -k7, 0, (k4), -k7, Thickness5 & "!" & Thickness5))
        plnList.Add(New sLine3D(0, (k4), -k7, 0, (k3), -k7, Thickness5 & "!" & Thickness6))
        plnList.Add(New sLine3D(0, (k3), -k7, 0, k6, -k7 / 2, Thickness4 & "!" & Thickness4))
        plnList.Add(New sLine3D(0, k6, -k7 / 2, 0, j3, 0, Thickness4 & "!" & Thickness4))

        ' The optional centerline web is split at mid-depth like the outer webs.
        If m_AddGirterAtCLine Then
            plnList.Add(New sLine3D(0, 0, 0, 0, 0, -k7 / 2, Thickness4 & "!" & Thickness4))
            plnList.Add(New sLine3D(0, 0, -k7 / 2, 0, 0, -k7, Thickness4 & "!" & Thickness4))
        End If

        ' All areas are placed at the z of the first centerline point.
        Dim CLY = m_CLPath(1).Z
        Dim XStart As Double = inX1
        Dim XTemp As Double = inX1
        Dim ptList As New List(Of sPoint3D) ' points of the shell object

        ' loop once for each segment in the range
        For I = 1 To inNSeg
            Dim GrpID As String = inGroupID & "-" & I.ToString  ' create a unique ID for each group
            For II = 1 To NumI ' Loop once for each subsegment
                XTemp = XStart + Step2
                ' For each section line, plnX is moved to XStart and pInX to XTemp. The quad's
                ' corners run Pt1 and Pt2 at XStart, then Pt2 and Pt1 at XTemp, so corners 1 and 4
                ' lie at the line's first point and corners 2 and 3 at its second.
                For LoopIndex = 0 To plnList.Count - 1
                    Dim plnX = plnList(LoopIndex)
                    Dim pInX = plnX ' make a copy of the x -1 for the x = value on the left side
                    plnX.Move(XStart, 0, CLY)
                    pInX.Move(XTemp, 0, CLY)

                    ' add area shell objects

                    ptList = New List(Of sPoint3D)
                    Dim shellT(3) As Double
                    ptList.Add(plnX.Pt1)
                    ptList.Add(plnX.Pt2)
                    ptList.Add(pInX.Pt2)
                    ptList.Add(pInX.Pt1)

                    ' The tag yields corner thicknesses in that same corner order, so thickness
                    ' varies across the section and stays constant along x.
                    shellT = GetShellthickness(plnX.Tag)  'convert the tag into shell thivkness
                    Dim NewA As New cSapArea(ptList, shellT, "", m_Material, Name & "-" & "Girder")
                    NewA.AddGroup(GrpID)
                    retAreas.Add(NewA)
                Next

                ' The next subsegment starts where this one ended, so consecutive areas share
                ' edges.
                XStart = XTemp
            Next ' repeat for each concrete section between pylons
        Next
        Return retAreas

    End Function


    ''' <summary>
    ''' this method takes a taged string and extracts the shell section thoickness
    ''' </summary>
    ''' <param name="inThTag"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetShellthickness(ByVal inThTag As String) As Double()
        ' Turns "a!b" into corner thicknesses {a, b, b, a}, matching the corner order built in
        ' GetAreaObjectsInRange, and an empty tag returns four zeros. Example: "0.25!0.3125" gives
        ' 0.25, 0.3125, 0.3125, 0.25.
        Dim shellT(3) As Double
        If inThTag <> "" Then
            Dim Thicknesses As String() = inThTag.Split("!".ToCharArray)
            If Thicknesses.Count > 0 Then
                shellT(0) = Val(Thicknesses(0))
                shellT(1) = Val(Thicknesses(1))
                shellT(2) = Val(Thicknesses(1))
                shellT(3) = Val(Thicknesses(0))
            End If
        End If
        Return shellT
    End Function


    ''' <summary>
    ''' Each read returns a new one-item list holding a cTabProperties wrapper over this deck;
    ''' assignments are ignored.
    ''' </summary>
    <Browsable(False)>
    Public Overrides Property SubPropertyObjects() As List(Of cSubProperyObject)
        Get
            Dim retList As New List(Of cSubProperyObject)
            retList.Add(New cTabProperties(Me, "Properties"))
            Return retList
        End Get
        Set(value As List(Of cSubProperyObject))
            'do nothing
        End Set
    End Property
    'Default version:
    Public Class PropertyNameSorter
        Inherits cPropertyNameSorterBase
        ''' <summary>
        ''' An empty SortOrder lists no property names for this class.
        ''' </summary>
        Public Sub New()
            SortOrder = {}
        End Sub
    End Class
    ''' <summary>
    ''' Each attribute class below overrides MyType with cSingleCellBoxDeck, so the base attribute
    ''' works against this type.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase
        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub
        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cSingleCellBoxDeck)
            End Get
        End Property
    End Class
    Public Class cCategoryAttribute
        Inherits cCategoryAttributeBase
        Public Sub New(ByVal CategoryData As String)
            MyBase.New(CategoryData)
        End Sub
        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cSingleCellBoxDeck)
            End Get
        End Property
        Public ReadOnly Property Description() As String
            Get
                ' Passes the category text and this type's full name to cI18N.GT.
                Return cI18N.GT(Category, MyType.FullName)
            End Get
        End Property
    End Class
    Public Class cDisplayNameAttribute
        Inherits cDisplayNameAttributeBase
        Public Sub New(ByVal DisplayText As String)
            MyBase.New(DisplayText)
        End Sub
        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cSingleCellBoxDeck)
            End Get
        End Property
    End Class
    Public Class cUserTableAttribute
        Inherits cUserTableAttributeBase
        Public Sub New(ByVal DefaultUserFieldName As String, ByVal ShowField As Boolean, Optional ByVal RepeatFieldAtTableBreaks As Boolean = False)
            MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
        End Sub
        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cSingleCellBoxDeck)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Grid-facing wrapper: each property reads and writes straight through to Parent, so an edit
    ''' changes the deck at once and nothing is cached here. The nested PropertyNameSorter fixes the
    ''' display order.
    ''' </summary>
    <System.ComponentModel.TypeConverter(GetType(cSingleCellBoxDeck.cTabProperties.PropertyNameSorter))>
    Private Class cTabProperties
        Inherits cSubProperyObject

        Protected Const CategoryGeneral As String = "General\3"
        Protected Const CategoryOverallDimensions As String = "Overall Dimensions\2"
        Protected Const CategoryBoxSection As String = "Box Section\1"

        Private _Parent As cSingleCellBoxDeck
        <Browsable(False)>
        Public Property Parent() As cSingleCellBoxDeck
            Get
                Return _Parent
            End Get
            Set(ByVal value As cSingleCellBoxDeck)
                _Parent = value
            End Set
        End Property
        ''' <summary>
        ''' Sets Parent and Caption, then refreshes browsable state once.
        ''' </summary>
        Sub New(ByVal inObj As cSingleCellBoxDeck, ByVal inCap As String)
            Parent = inObj
            Caption = inCap
            UpdateBrowsableProperties()
        End Sub

#Region "General Category"

        ''' <summary>
        ''' Hidden from the grid while still reachable in code.
        ''' </summary>
        <System.ComponentModel.Browsable(False)>
        <System.ComponentModel.ReadOnly(False)>
        <cModelNamed.cCategoryAttribute(CategoryGeneral)>
        <cDisplayNameAttribute("Color")>
        <cModelNamed.cDescriptionAttribute("Display Color.")>
        Public Property DisplayColor() As System.Drawing.Color
            Get
                Return Parent.DisplayColor
            End Get
            Set(ByVal value As System.Drawing.Color)
                Parent.DisplayColor = value
            End Set
        End Property
        ''' <summary>
        ''' Returning False tells the grid the value does not differ from a default, so it shows in
        ''' regular rather than bold text; every ShouldSerialize method in this class does the same.
        ''' </summary>
        Private Function ShouldSerializeDisplayColor() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Shown in the grid but read-only there.
        ''' </summary>
        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.ReadOnly(True)>
        <cModelNamed.cCategoryAttribute(CategoryGeneral)>
        <cDisplayNameAttribute("Deck Type")>
        <cModelNamed.cDescriptionAttribute("Type of deck.")>
        <TypeConverter(GetType(cEnumTypeConverter))>
        Public Property DeckType() As BridgeDeckXSTypes
            Get
                Return Parent.DeckType
            End Get
            Set(ByVal value As BridgeDeckXSTypes)
                Parent.DeckType = value
            End Set
        End Property
        Private Function ShouldSerializeDeckType() As Boolean
            Return False
        End Function
#End Region

#Region "Overall Dimensions Category"

        ''' <summary>
        ''' Width and Depth are shown read-only here.
        ''' </summary>
        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.ReadOnly(True)>
        <cModelNamed.cCategoryAttribute(CategoryOverallDimensions)>
        <cDisplayNameAttribute("Total Width, W")>
        <cModelNamed.cDescriptionAttribute("Total width of the deck.")>
        <System.ComponentModel.Editor(GetType(ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
        TypeConverter(GetType(cGlobalConverter))>
        Public Property Width() As Double
            Get
                Return Parent.Width
            End Get
            Set(ByVal value As Double)
                Parent.Width = value
            End Set
        End Property
        Private Function ShouldSerializeWidth() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.ReadOnly(True)>
        <cModelNamed.cCategoryAttribute(CategoryOverallDimensions)>
        <cDisplayNameAttribute("Total Depth, D")>
        <cModelNamed.cDescriptionAttribute("Total depth of the deck.")>
        <System.ComponentModel.Editor(GetType(ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
        TypeConverter(GetType(cGlobalConverter))>
        Public Property Depth() As Double
            Get
                Return Parent.Depth
            End Get
            Set(ByVal value As Double)
                Parent.Depth = value
            End Set
        End Property
        Private Function ShouldSerializeDepth() As Boolean
            Return False
        End Function
#End Region

#Region "Box Section Category"

        ''' <summary>
        ''' Editable box dimension, using the calculator editor and cGlobalConverter, like the other
        ''' Box Section properties below.
        ''' </summary>
        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.ReadOnly(False)>
        <cModelNamed.cCategoryAttribute(CategoryBoxSection)>
        <cDisplayNameAttribute("Girder From Edge, L1")>
        <cModelNamed.cDescriptionAttribute("Center distance of girder web from edge of the deck. Cables are connected to the main web.")>
        <System.ComponentModel.Editor(GetType(ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
        TypeConverter(GetType(cGlobalConverter))>
        Public Property WebFromEdge() As Double
            Get
                Return Parent.WebFromEdge
            End Get
            Set(ByVal value As Double)
                Parent.WebFromEdge = value
            End Set
        End Property
        Private Function ShouldSerializeWebFromEdge() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.ReadOnly(False)>
        <cModelNamed.cCategoryAttribute(CategoryBoxSection)>
        <cDisplayNameAttribute("Girder Slope, L2")>
        <cModelNamed.cDescriptionAttribute("Slope distance of the girder from top.")>
        <System.ComponentModel.Editor(GetType(ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
        TypeConverter(GetType(cGlobalConverter))>
        Public Property GirderSlope() As Double
            Get
                Return Parent.GirderSlope
            End Get
            Set(ByVal value As Double)
                Parent.GirderSlope = value
            End Set
        End Property
        Private Function ShouldSerializeGirderSlope() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.ReadOnly(False)>
        <cModelNamed.cCategoryAttribute(CategoryBoxSection)>
        <cDisplayNameAttribute("Top Thickness, t1")>
        <cModelNamed.cDescriptionAttribute("Thickness of deck slab at edge.")>
        <System.ComponentModel.Editor(GetType(ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
        TypeConverter(GetType(cGlobalConverter))>
        Public Property TopThickness1() As Double
            Get
                Return Parent.TopThickness1
            End Get
            Set(ByVal value As Double)
                Parent.TopThickness1 = value
            End Set
        End Property
        Private Function ShouldSerializeTopThickness1() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.ReadOnly(False)>
        <cModelNamed.cCategoryAttribute(CategoryBoxSection)>
        <cDisplayNameAttribute("Top Thickness, t2")>
        <cModelNamed.cDescriptionAttribute("Thickness of deck slab at girder.")>
        <System.ComponentModel.Editor(GetType(ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
        TypeConverter(GetType(cGlobalConverter))>
        Public Property TopThickness2() As Double
            Get
                Return Parent.TopThickness2
            End Get
            Set(ByVal value As Double)
                Parent.TopThickness2 = value
            End Set
        End Property
        Private Function ShouldSerializeTopThickness2() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.ReadOnly(False)>
        <cModelNamed.cCategoryAttribute(CategoryBoxSection)>
        <cDisplayNameAttribute("Girder Width, t3")>
        <cModelNamed.cDescriptionAttribute("The web width of the main girder.")>
        <System.ComponentModel.Editor(GetType(ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
        TypeConverter(GetType(cGlobalConverter))>
        Public Property GirderWidth() As Double
            Get
                Return Parent.GirderWidth
            End Get
            Set(ByVal value As Double)
                Parent.GirderWidth = value
            End Set
        End Property
        Private Function ShouldSerializeGirderWidth() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.ReadOnly(False)>
        <cModelNamed.cCategoryAttribute(CategoryBoxSection)>
        <cDisplayNameAttribute("Bottom Thickness, t4")>
        <cModelNamed.cDescriptionAttribute("Thickness of bottom slab.")>
        <System.ComponentModel.Editor(GetType(ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
        TypeConverter(GetType(cGlobalConverter))>
        Public Property BotThickness() As Double
            Get
                Return Parent.BotThickness
            End Get
            Set(ByVal value As Double)
                Parent.BotThickness = value
            End Set
        End Property
        Private Function ShouldSerializeBotThickness() As Boolean
            Return False
        End Function
#End Region

#Region "Overall Dimensions"

        ''' <summary>
        ''' The setter writes the flag to the deck and then refreshes browsable state.
        ''' </summary>
        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.ReadOnly(False)>
        <cModelNamed.cCategoryAttribute(CategoryOverallDimensions)>
        <cDisplayNameAttribute("Add Girder on Centerline")>
        <cModelNamed.cDescriptionAttribute("Option to add girder at deck centerline. May be needed for single plane of cables.")>
        <System.ComponentModel.Editor(GetType(ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
        TypeConverter(GetType(cYesNoTypeConverter))>
        <cUnitAttribute(cDisplayUnit.eType.NotApplicable)>
        Public Property AddGirderCL() As Boolean
            Get
                Return Parent.AddGirderAtCL
            End Get
            Set(ByVal value As Boolean)
                Parent.AddGirderAtCL = value
                UpdateBrowsableProperties()
            End Set
        End Property
        Private Function ShouldSerializeAddGirderCL() As Boolean
            Return False
        End Function
#End Region


        ''' <summary>
        ''' Class that can be overridden in derived classes to set properties' BrowsAble attributes
        ''' to true or false, conditionally.
        ''' </summary>
        ''' <remarks></remarks>
        Friend Overrides Sub UpdateBrowsableProperties()
            ' Defers to the base, with no conditions of its own.
            MyBase.UpdateBrowsableProperties()
        End Sub

        ''' <summary>
        ''' Display-name attribute resolved against cTabProperties rather than against the deck.
        ''' </summary>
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
        End Class

        'Class for sorting of properties accourding to the arrange list in the variable: SortOrder 
        Public Class PropertyNameSorter
            Inherits cPropertyNameSorterBase
            ''' <summary>
            ''' Names come from lambdas, so a renamed or removed property fails to compile here. The
            ''' order runs through the general fields, the overall dimensions and the box section,
            ''' with the centerline flag last.
            ''' </summary>
            Public Sub New()
                'Add a sort order Of property names for this class to Sort Order.
                ' The following is the sort order to use to override the default Declaration order. 
                SortOrder = {GetPropertyName(Of cTabProperties, System.Drawing.Color)(Function(obj) obj.DisplayColor),
                            GetPropertyName(Of cTabProperties, BridgeDeckXSTypes)(Function(obj) obj.DeckType),
                            GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Width),
                            GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Depth),
                            GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.WebFromEdge),
                            GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.GirderSlope),
                            GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.TopThickness1),
                            GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.TopThickness2),
                            GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.GirderWidth),
                            GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.BotThickness),
                            GetPropertyName(Of cTabProperties, Boolean)(Function(obj) obj.AddGirderCL)}
            End Sub
        End Class

    End Class
End Class
