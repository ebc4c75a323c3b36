' Describes a stay-cable set on a bridge: how many cables it has, a diameter for each cable, and
' the height range on the pylon and distance range on the deck over which the cables are spread.
' Cable positions are not stored. GetGeometicMesh and GetCableObjects recompute them each time by
' pairing each pylon line in m_VLines with the deck path at the same index in m_HPaths. Those two
' collections are filled with ClearCLines and then the AddTo methods, and are neither saved nor
' rebuilt here. A nested tab object exposes the inputs in a property grid and forwards every edit
' to the outer properties, so their side effects still run.
Imports ZENLELIX.ZenvoTia
Imports System.ComponentModel

<System.ComponentModel.TypeConverter(GetType(cStayCablePattern.PropertyNameSorter))>
 <cClassID("cb2a3d6e-5af6-4693-865b-e9847afeb584")>
Public Class cStayCablePattern
    Inherits cBridgeComponent

#Region " Class Variables "
    ''' <summary>
    ''' Written first by WriteSelf; ReadSelf rejects any stored version above this value or at zero
    ''' or below.
    ''' </summary>
    Const s_ClassVersion As Integer = 2

    Private m_PatternType As StayCablePatternTypes
    ''' <summary>
    ''' Must stay in step with m_Diameters. The code treats Data as holding NCables + 1 slots, with
    ''' cable j read from Data(j) for j = 1 to NCables.
    ''' </summary>
    Private m_NCables As Integer
    ''' <summary>
    ''' Diameter per cable, 1-based. Both geometry methods index Data(1) through Data(m_NCables).
    ''' </summary>
    Private m_Diameters As cGeneralDoubleArray

    ''' <summary>
    ''' Heights on the pylon line (Z values) of the first and last cable; the cables in between are
    ''' spaced evenly.
    ''' </summary>
    Private m_StartVDist As Double
    Private m_EndVDist As Double

    ''' <summary>
    ''' Deck X positions of the first and last cable, spread in the same way as the heights.
    ''' </summary>
    Private m_StartHDist As Double
    Private m_EndHDist As Double

    ''' <summary>
    ''' One pylon line per cable group. The geometry methods loop over its 1-based Count.
    ''' </summary>
    Private m_VLines As NAUtil.Gr3D.sLines3D
    ''' <summary>
    ''' Deck paths kept in parallel with m_VLines: path i is used with line i, and only its
    ''' Points(1) and Points(2) are read.
    ''' </summary>
    Private m_HPaths As NAUtil.Gr3D.sPoints3D()

    ''' <summary>
    ''' Only used in ImageName and in persistence; the geometry methods ignore it.
    ''' </summary>
    Private m_Location As LeftRight
#End Region

#Region " Constructors "
    ''' <summary>
    ''' Parameterless construction always runs Initialize.
    ''' </summary>
    Public Sub New()
        Me.New(True)
    End Sub


    ''' <summary>
    ''' Passes False to the base so the base does no initialization of its own. Initialize runs here
    ''' only when DoInitialize is set, and New(False) leaves the fields at their language defaults.
    ''' </summary>
    Public Sub New(ByVal DoInitialize As Boolean)
        MyBase.New(False)
        If DoInitialize Then
            Initialize()
        End If
    End Sub

    ''' <summary>
    ''' Copy constructor used by Clone. All copying happens in InitializeMeFrom.
    ''' </summary>
    Public Sub New(value As cStayCablePattern)
        MyBase.New(False)
        Me.InitializeMeFrom(value)
    End Sub

    ''' <summary>
    ''' Stores the arguments as given, keeping the caller's array and line references. Location
    ''' stays at its default and ImageName is not set.
    ''' </summary>
    Public Sub New(ByVal inPatternType As StayCablePatternTypes, ByVal inNCables As Integer, ByVal inDiameters As cGeneralDoubleArray, ByVal inVLines As NAUtil.Gr3D.sLines3D, ByVal inStartVDist As Double, ByVal inEndVDist As Double, ByVal inHPaths As NAUtil.Gr3D.sPoints3D(), ByVal inStartHDist As Double, ByVal inEndHDist As Double)
        m_PatternType = inPatternType
        m_NCables = inNCables
        m_Diameters = inDiameters

        m_StartVDist = inStartVDist
        m_EndVDist = inEndVDist

        m_StartHDist = inStartHDist
        m_EndHDist = inEndHDist

        m_VLines = inVLines
        m_HPaths = inHPaths
    End Sub
#End Region

#Region " Initialize / Dispose / Clone "
    ''' <summary>
    ''' Copies from another cStayCablePattern when one is given. Otherwise, including for Nothing or
    ''' any other model type, it applies the Harp defaults. The base data is copied first in both
    ''' cases.
    ''' </summary>
    Protected Overrides Sub InitializeMeFrom(inValue As cModelBase)
        MyBase.InitializeMeFrom(inValue)
        Dim i_DoDefaults As Boolean = True
        If (inValue IsNot Nothing) Then
            Dim value As Object = inValue

            ' A source of a different cModelBase type gives Nothing here, so i_DoDefaults stays
            ' True and the defaults branch runs.
            Dim v As cStayCablePattern = TryCast(value, cStayCablePattern)
            If (v IsNot Nothing) Then
                i_DoDefaults = False

                m_PatternType = v.m_PatternType
                m_Location = v.m_Location
                m_NCables = v.m_NCables
                ' Diameters are copied into a new array; VLines and HPaths are taken as the same
                ' references from the source, not rebuilt here.
                If v.m_Diameters IsNot Nothing Then
                    ' Sized with Length - 1, the same count relation the Diameters setter uses.
                    ' The copy takes the shorter of the two lengths, so it cannot overrun either
                    ' array.
                    m_Diameters = New cGeneralDoubleArray(Math.Max(v.m_Diameters.Data.Length - 1, 0))
                    m_Diameters.StartIndex = v.m_Diameters.StartIndex
                    m_Diameters.EndIndex = v.m_Diameters.EndIndex
                    Array.Copy(v.m_Diameters.Data, m_Diameters.Data, Math.Min(v.m_Diameters.Data.Length, m_Diameters.Data.Length))
                Else
                    m_Diameters = Nothing
                End If
                m_StartVDist = v.m_StartVDist
                m_EndVDist = v.m_EndVDist
                m_StartHDist = v.m_StartHDist
                m_EndHDist = v.m_EndHDist
                m_VLines = v.m_VLines
                m_HPaths = v.m_HPaths
            End If
        End If

        ' The defaults do not touch m_Location, m_VLines or m_HPaths, so those keep whatever value
        ' they already held.
        If i_DoDefaults Then
            m_PatternType = StayCablePatternTypes.Harp
            m_NCables = 10
            m_Diameters = New cGeneralDoubleArray(m_NCables)
            m_Diameters.StartIndex = 1

            m_StartVDist = 10.0
            m_EndVDist = 30.0

            m_StartHDist = 10.0
            m_EndHDist = 30.0
            ' Unlike the property setters, this name has no location suffix.
            Me.ImageName = "Cables_Harp"
        End If
    End Sub
    'InitializeMeFrom}

    Public Overrides Function Clone() As cModelBase
        ' The clone gets its own diameter array but shares the line and path objects with this
        ' instance.
        Return New cStayCablePattern(Me)
    End Function

#End Region

#Region " Properties "
    <Browsable(False)>
    Public Property Location As LeftRight
        Get
            Return m_Location
        End Get
        Set
            m_Location = Value
            ' Rebuilt on every change of Location or PatternType, for example Cables_Harp_
            ' followed by the location name. The enum values format as their names.
            Me.ImageName = String.Format("Cables_{0}_{1}", m_PatternType, m_Location.ToString)
        End Set
    End Property
    <Browsable(False)>
    Public Property PatternType As StayCablePatternTypes
        Get
            Return m_PatternType
        End Get
        Set
            m_PatternType = Value
            Me.ImageName = String.Format("Cables_{0}_{1}", m_PatternType, m_Location.ToString)
        End Set
    End Property

    <Browsable(False)>
    Public Property NCables As Integer
        Get
            Return m_NCables
        End Get
        Set
            ' Resizes the diameter array to the new count. Slots added by growth take the old last
            ' diameter, so a new cable copies its neighbour instead of getting an unset value.
            m_NCables = Value
            ' Read before the resize because the resize may move or drop that slot. This line
            ' fails if m_Diameters is Nothing or empty.
            Dim LastDia As Double = m_Diameters.Data(m_Diameters.Data.Length - 1)
            Dim LastLength As Integer = m_Diameters.Data.Length
            m_Diameters.ReDimPreserveArray(Value)
            ' Only growth needs filling. Shrinking just drops the tail slots through the resize.
            If m_Diameters.Data.Length > LastLength Then
                For n As Integer = LastLength To m_Diameters.Data.Length - 1
                    m_Diameters.Data(n) = LastDia
                Next
            End If

        End Set
    End Property
    <Browsable(False)>
    Public Property Diameters As cGeneralDoubleArray
        Get
            Return m_Diameters
        End Get
        Set
            ' The count is taken from the array, so an array of 11 slots sets NCables to 10.
            m_Diameters = Value
            m_NCables = m_Diameters.Data.Length - 1
        End Set
    End Property

    ''' <summary>
    ''' Grid name and field name differ: the height is stored in m_StartVDist. EndHeight likewise
    ''' maps to m_EndVDist.
    ''' </summary>
    <Browsable(False)>
    Public Property StartHeight As Double
        Get
            Return m_StartVDist
        End Get
        Set
            m_StartVDist = Value
        End Set
    End Property

    <Browsable(False)>
    Public Property EndHeight As Double
        Get
            Return m_EndVDist
        End Get
        Set
            m_EndVDist = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored in m_StartHDist, the deck X of the first cable. EndDistX maps to m_EndHDist.
    ''' </summary>
    <Browsable(False)>
    Public Property StartDistX As Double
        Get
            Return m_StartHDist
        End Get
        Set
            m_StartHDist = Value
        End Set
    End Property

    <Browsable(False)>
    Public Property EndDistX As Double
        Get
            Return m_EndHDist
        End Get
        Set
            m_EndHDist = Value
        End Set
    End Property
#End Region

#Region "Reading & Writing "
    'ReadSelf
    Protected Overrides Sub ReadSelf(stream As IStreamRead)
        If (stream Is Nothing) Then
            Throw New cException(cException.eType.NullArgumentPassedToFunction)
        End If
        With stream
            .ReadStart()
            Dim i_ClassVersion As Integer
            ' The version is read before anything else because it decides which fields follow.
            .Read("s_ClassVersion", i_ClassVersion)
            ' Only versions 1 and 2 get past this check, so the Else branch below is never
            ' reached.
            If i_ClassVersion <= 0 OrElse i_ClassVersion > s_ClassVersion Then
                Throw New cException(cException.eType.IncompatibleClassVersion)
            End If
            If i_ClassVersion <= 2 Then
                ' Reading must mirror WriteSelf: the version first, then the base data, then (from
                ' version 2) the pattern's own input fields.
                MyBase.ReadSelf(stream)
                ' A version 1 stream carries only the base data, so the pattern fields keep the
                ' values they held before the read.
                If i_ClassVersion >= 2 Then
                    .Read("PatternType", m_PatternType) : .Read("NCables", m_NCables)
                    ' A placeholder instance whose Data, StartIndex and EndIndex are then replaced
                    ' by the stored values.
                    m_Diameters = New cGeneralDoubleArray(0)
                    .Read("Diameters", m_Diameters.Data) : .Read("DiametersStart", m_Diameters.StartIndex) : .Read("DiametersEnd", m_Diameters.EndIndex)
                    .Read("StartVDist", m_StartVDist) : .Read("EndVDist", m_EndVDist)
                    .Read("StartHDist", m_StartHDist) : .Read("EndHDist", m_EndHDist)
                    .Read("Location", m_Location)
                End If
            Else
                Throw New cException(cException.eType.IncompatibleClassVersion)
            End If
            .ReadEnd()
        End With
    End Sub 'ReadSelf

    'WriteSelf
    Protected Overrides Sub WriteSelf(stream As IStreamWrite)
        If (stream Is Nothing) Then
            Throw New cException(cException.eType.NullArgumentPassedToFunction)
        End If
        ' WriteStart records the runtime type name, and WriteEnd below closes the block.
        stream.WriteStart(Me.GetType.ToString)
        'write class version
        stream.Write("s_ClassVersion", s_ClassVersion)

        With stream
            ' The order must match ReadSelf exactly: version, base data, then the pattern fields.
            ' The lines and paths are not written.
            MyBase.WriteSelf(stream)
            .Write("PatternType", m_PatternType) : .Write("NCables", m_NCables)
            ' Throws if m_Diameters is Nothing, which is possible after New(False).
            .Write("Diameters", m_Diameters.Data) : .Write("DiametersStart", m_Diameters.StartIndex) : .Write("DiametersEnd", m_Diameters.EndIndex)
            .Write("StartVDist", m_StartVDist) : .Write("EndVDist", m_EndVDist)
            .Write("StartHDist", m_StartHDist) : .Write("EndHDist", m_EndHDist)
            .Write("Location", m_Location)

            'end the property
            .WriteEnd()
        End With
    End Sub 'WriteSelf

#End Region

#Region "Lines, boxes, How"
    ''' <summary>
    ''' Starts fresh geometry input. The path array gets a single unused slot at index 0, so the
    ''' first AddToHPaths lands at index 1, which lines up with the 1-based m_VLines.
    ''' </summary>
    Public Sub ClearCLines()
        m_VLines = New NAUtil.Gr3D.sLines3D(0)
        m_HPaths = New NAUtil.Gr3D.sPoints3D(0) {}
    End Sub

    ''' <summary>
    ''' Call once per pylon line, in the same order as the AddToHPaths calls, because both are
    ''' matched by index.
    ''' </summary>
    Public Sub AddToVLines(ByVal inLine As NAUtil.Gr3D.sLine3D)
        m_VLines.Add(inLine)
    End Sub

    Public Sub AddToHPaths(ByVal inPath As NAUtil.Gr3D.sPoints3D)
        If m_HPaths Is Nothing Then
            ' With no array yet, index 0 is left empty so the first path sits at index 1.
            ReDim m_HPaths(1)
            m_HPaths(1) = inPath
        Else
            ' Appends after the current upper bound. After ClearCLines the bound is 0, so the new
            ' path goes to index 1.
            Dim i_Ubound As Integer = m_HPaths.GetUpperBound(0)
            ReDim Preserve m_HPaths(i_Ubound + 1)
            m_HPaths(i_Ubound + 1) = inPath
        End If
    End Sub

    Public Overrides Function GetGeometicMesh(inDS As NAUtil.Gr3D.cDisplaySettings) As NAUtil.Gr3D.cGMEntities
        ' This changes the caller's display settings object, not a copy, before the meshes are
        ' built.
        inDS.MeshPrefs.ParentType = "Deck"
        Dim MyData As New NAUtil.Gr3D.cGMEntities(0)

        ' Fixed to False, so each cable is drawn as a cylinder and the line branch is not run.
        Dim DoLines As Boolean = False
        For i = 1 To m_VLines.Count
            Dim VLine As NAUtil.Gr3D.sLine3D = m_VLines(i)
            ' The deck segment runs from the first to the second point of path i. Accessing
            ' m_HPaths(i) needs at least as many paths as there are pylon lines.
            Dim HLine As New NAUtil.Gr3D.sLine3D(m_HPaths(i).Points(1), m_HPaths(i).Points(2))
            ' Spacing divides the span between the first and last cable into NCables - 1 equal
            ' steps; a single cable sits at the start. With the defaults (10 cables, 10 to 30),
            ' VSpan = 20 / 9 ≈ 2.222, so cable 1 sits at 10 and cable 10 at 30.
            Dim VSpan As Double = If(m_NCables > 1, (m_EndVDist - m_StartVDist) / (m_NCables - 1), 0.0)
            Dim HSpan As Double = If(m_NCables > 1, (m_EndHDist - m_StartHDist) / (m_NCables - 1), 0.0)
            For j = 1 To m_NCables
                Dim VDist As Double = m_StartVDist + (j - 1) * VSpan
                ' The pylon end of cable j is the point on the pylon line at height VDist, and the
                ' deck end is the point on the deck segment at X = HDist. Cable j is then drawn or
                ' built between these two points.
                Dim p1 As NAUtil.Gr3D.sPoint3D = VLine.GetPointAtZ(VDist)
                Dim HDist As Double = m_StartHDist + (j - 1) * HSpan
                Dim p2 As NAUtil.Gr3D.sPoint3D = HLine.GetPointAtX(HDist)
                If DoLines Then
                    Dim GeomLine As New NAUtil.Gr3D.cGMLine(p1, p2, "")
                    GeomLine.AssignColor(xApp.DisplaySettings.GetColorForObjectTag(Me, BridgeObjectDisplayTags.Cable))
                    MyData.Add(GeomLine)

                Else
                    ' The radius is half of that cable's diameter. Data(j) must exist for every j
                    ' up to m_NCables.
                    Dim s As New NAUtil.Gr3D.sCylinder(Me.m_Diameters.Data(j) / 2, p1, p2)
                    Dim nGM As NAUtil.Gr3D.cGMEntities = s.GetGlobalMesh(inDS.MeshPrefs, 0, 0)
                    nGM.AssignColor(
                        xApp.DisplaySettings.GetColorForObjectTag(Me, BridgeObjectDisplayTags.Cable))
                    MyData.Add(nGM)
                End If
            Next j
        Next
        Return MyData
    End Function

    ''' <summary>
    ''' Uses the same spacing and end-point rules as GetGeometicMesh, so the analysis cables match
    ''' the drawn ones. Any change to one loop should be made in the other too.
    ''' </summary>
    Public Overrides Function GetCableObjects() As System.Collections.Generic.List(Of cSAPCable)
        Dim retList As New System.Collections.Generic.List(Of cSAPCable)
        For i = 1 To m_VLines.Count
            Dim VLine As NAUtil.Gr3D.sLine3D = m_VLines(i)
            Dim HLine As New NAUtil.Gr3D.sLine3D(m_HPaths(i).Points(1), m_HPaths(i).Points(2))
            Dim VSpan As Double = If(m_NCables > 1, (m_EndVDist - m_StartVDist) / (m_NCables - 1), 0.0)
            Dim HSpan As Double = If(m_NCables > 1, (m_EndHDist - m_StartHDist) / (m_NCables - 1), 0.0)
            For j = 1 To m_NCables
                Dim VDist As Double = m_StartVDist + (j - 1) * VSpan
                Dim p1 As NAUtil.Gr3D.sPoint3D = VLine.GetPointAtZ(VDist)
                Dim HDist As Double = m_StartHDist + (j - 1) * HSpan
                Dim p2 As NAUtil.Gr3D.sPoint3D = HLine.GetPointAtX(HDist)

                Dim Pt1 As New cSAPPoint(p1.X, p1.Y, p1.Z)
                Dim Pt2 As New cSAPPoint(p2.X, p2.Y, p2.Z)

                Dim s As New cSAPCable
                s.Pt1 = Pt1
                s.Pt2 = Pt2
                ' Each cable gets its own diameter, read from the same 1-based slot the mesh uses
                ' for its radius.
                s.Diameter = Me.m_Diameters.Data(j)

                retList.Add(s)
            Next j
        Next
        Return retList
    End Function

#End Region

#Region " Class Property Definitions "
    <Browsable(False)>
    Public Overrides Property SubPropertyObjects As System.Collections.Generic.List(Of cSubProperyObject)
        Get
            ' A new tab object is built on every read, always wrapping this instance. The setter
            ' ignores the value it is given.
            Return New List(Of cSubProperyObject) From {New cTabProperties(Me, "Properties")}
        End Get
        Set

        End Set
    End Property
#End Region

    ''' <summary>
    ''' Has an empty sort order. The visible ordering is set by the tab's own sorter further down.
    ''' </summary>
    Public Class PropertyNameSorter
        Inherits cPropertyNameSorterBase
        Public Sub New()
            MyBase.New()
            MyBase.SortOrder = New String() {}
        End Sub
    End Class
    ''' <summary>
    ''' MyType binds the shared base behaviour to cStayCablePattern; the other attribute classes
    ''' here do the same.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase
        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub
        Protected Overrides ReadOnly Property MyType() As Type
            Get
                Return GetType(cStayCablePattern)
            End Get
        End Property

    End Class
    Public Class cCategoryAttribute
        Inherits cCategoryAttributeBase

        Public Sub New(ByVal CategoryData As String)
            MyBase.New(CategoryData)
        End Sub

        Protected Overrides ReadOnly Property MyType() As Type
            Get
                Return GetType(cStayCablePattern)
            End Get
        End Property

        Public ReadOnly Property Description() As String
            Get
                ' The category text is translated through cI18N, keyed by the category and this
                ' type's full name.
                Return cI18N.GT(Me.Category, Me.MyType.FullName)
            End Get
        End Property

    End Class

    Public Class cDisplayNameAttribute
        Inherits cDisplayNameAttributeBase

        Public Sub New(ByVal DisplayText As String)
            MyBase.New(DisplayText)
        End Sub

        Protected Overrides ReadOnly Property MyType() As Type
            Get
                Return GetType(cStayCablePattern)
            End Get
        End Property
    End Class
    Public Class cUserTableAttribute
        Inherits cUserTableAttributeBase

        Public Sub New(ByVal DefaultUserFieldName As String, ByVal ShowField As Boolean, Optional ByVal RepeatFieldAtTableBreaks As Boolean = False)
            MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
        End Sub

        Protected Overrides ReadOnly Property MyType() As Type
            Get
                Return GetType(cStayCablePattern)
            End Get
        End Property
    End Class

#Region " Sub Property Objects "
    ''' <summary>
    ''' The property-grid face of the pattern. Each property forwards to the outer object's public
    ''' property, so setter side effects such as resizing the diameters and renaming the image still
    ''' happen.
    ''' </summary>
    <System.ComponentModel.TypeConverter(GetType(cTabProperties.PropertyNameSorter))>
    Private Class cTabProperties
        Inherits cSubProperyObject
        ''' <summary>
        ''' The whole category string, including its backslash suffix, is passed to the category
        ''' attribute unchanged.
        ''' </summary>
        Protected Const CategoryGeneral As String = "General\3"
        Protected Const CategoryCablesonPylon As String = "Cables on Pylon\2"
        Protected Const CategoryCablesonDeck As String = "Cables on Deck\1"

        <System.ComponentModel.Browsable(False)>
        Public Property Parent As cStayCablePattern

        ''' <summary>
        ''' Caption is the tab title, which SubPropertyObjects passes as Properties.
        ''' </summary>
        Public Sub New(ByVal inObj As cStayCablePattern, ByVal inCap As String)
            Me.Parent = inObj
            Me.Caption = inCap
            Me.UpdateBrowsableProperties()
        End Sub

        <Browsable(True)>
        <[ReadOnly](False)>
        <cModelNamed.cCategoryAttribute(CategoryGeneral)>
        <cDisplayNameAttribute("Cable Pattern"),
        cModelNamed.cDescriptionAttribute("Cable Pattern."),
        TypeConverter(GetType(cEnumTypeConverter))>
        Public Property PatternType As StayCablePatternTypes
            Get
                Return Parent.PatternType
            End Get
            Set(value As StayCablePatternTypes)
                ' Goes through the outer setter, so ImageName is rebuilt.
                Parent.PatternType = value
            End Set
        End Property
        ''' <summary>
        ''' A ShouldSerialize method returning False tells the designer the value never counts as
        ''' changed from its default and is not serialized. The same pattern is used for every
        ''' property below.
        ''' </summary>
        Private Function ShouldSerializePatternType() As Boolean
            Return False
        End Function

        <Browsable(True)>
        <[ReadOnly](False)>
        <cModelNamed.cCategoryAttribute(CategoryGeneral)>
        <cDisplayNameAttribute("Number of cables"),
         cModelNamed.cDescriptionAttribute("Number of cables in this set."),
         Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property NCables As Integer
            Get
                Return Parent.NCables
            End Get
            Set(value As Integer)
                ' Goes through the outer setter, which resizes the diameter array and fills any
                ' new slots.
                Parent.NCables = value
            End Set
        End Property
        Private Function ShouldSerializeNCables() As Boolean
            Return False
        End Function

        <Browsable(True)>
        <[ReadOnly](False)>
        <cModelNamed.cCategoryAttribute(CategoryGeneral)>
        <cDisplayNameAttribute("Cable Diameters"),
         cModelNamed.cDescriptionAttribute("Individual Cable Diameters."),
         Editor(GetType(cCableDiametersEditor), GetType(System.Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(TypeConverter))>
        Public Property Diameters As cGeneralDoubleArray
            Get
                ' Resets NCables from the array length before the grid shows it. With 11 slots,
                ' Count is 11 and differs from 10, so NCables is set to 10, which leaves it
                ' unchanged.
                If Parent.Diameters.Data.Count <> Parent.m_NCables Then Parent.m_NCables = Parent.Diameters.Data.Count - 1
                Return Parent.Diameters
            End Get
            Set(value As cGeneralDoubleArray)
                ' Setting the array also resets NCables through the outer setter.
                Parent.Diameters = value
            End Set
        End Property
        Private Function ShouldSerializeDiameters() As Boolean
            Return False
        End Function

        <Browsable(True)>
        <[ReadOnly](False)>
        <cModelNamed.cCategoryAttribute(CategoryCablesonPylon)>
        <cDisplayNameAttribute("Start Height on Pylon, H1"),
         cModelNamed.cDescriptionAttribute("Height of first cable on Pylon from top of Deck."),
         Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property StartVDist As Double
            Get
                Return Parent.StartHeight
            End Get
            Set(value As Double)
                Parent.StartHeight = value
            End Set
        End Property
        Private Function ShouldSerializeStartVDist() As Boolean
            Return False
        End Function

        <Browsable(True)>
        <[ReadOnly](False)>
        <cModelNamed.cCategoryAttribute(CategoryCablesonPylon)>
        <cDisplayNameAttribute("End Height on Pylon, H2"),
         cModelNamed.cDescriptionAttribute("Height of last cable on Pylon from top of Deck."),
         Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property EndVDist As Double
            Get
                Return Parent.EndHeight
            End Get
            Set(value As Double)
                Parent.EndHeight = value
            End Set
        End Property
        Private Function ShouldSerializeEndVDist() As Boolean
            Return False
        End Function

        <Browsable(True)>
        <[ReadOnly](False)>
        <cModelNamed.cCategoryAttribute(CategoryCablesonDeck)>
        <cDisplayNameAttribute("Start Dist on Deck, X1"),
         cModelNamed.cDescriptionAttribute("Distance of first cable on Deck from center of Pylon."),
         Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property StartHDist As Double
            Get
                Return Parent.StartDistX
            End Get
            Set(value As Double)
                Parent.StartDistX = value
            End Set
        End Property
        Private Function ShouldSerializeStartHDist() As Boolean
            Return False
        End Function

        <Browsable(True)>
        <[ReadOnly](False)>
        <cModelNamed.cCategoryAttribute(CategoryCablesonDeck)>
        <cDisplayNameAttribute("End Dist on Deck, X2"),
         cModelNamed.cDescriptionAttribute("Distance of last cable on Deck from center of Pylon."),
         Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property EndHDist As Double
            Get
                Return Parent.EndDistX
            End Get
            Set(value As Double)
                Parent.EndDistX = value
            End Set
        End Property
        Private Function ShouldSerializeEndHDist() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Adds nothing beyond the base behaviour; every property stays browsable.
        ''' </summary>
        Friend Overrides Sub UpdateBrowsableProperties()
            MyBase.UpdateBrowsableProperties()

        End Sub

        Public Class cDisplayNameAttribute
            Inherits cDisplayNameAttributeBase

            Public Sub New(ByVal DisplayText As String)
                MyBase.New(DisplayText)
            End Sub

            Protected Overrides ReadOnly Property MyType() As Type
                Get
                    Return GetType(cTabProperties)
                End Get
            End Property
        End Class
        Public Class PropertyNameSorter
            Inherits cPropertyNameSorterBase
            Public Sub New()
                MyBase.New()
                ' Fixes the grid order: pattern, count, diameters, pylon heights, then deck
                ' distances. The names are taken from lambdas, so renaming a property keeps this
                ' list correct.
                MyBase.SortOrder = New String() {
                GetPropertyName(Of cTabProperties, StayCablePatternTypes)(Function(obj As cTabProperties) obj.PatternType),
                GetPropertyName(Of cTabProperties, Integer)(Function(obj As cTabProperties) obj.NCables),
                GetPropertyName(Of cTabProperties, cGeneralDoubleArray)(Function(obj As cTabProperties) obj.Diameters),
                GetPropertyName(Of cTabProperties, Double)(Function(obj As cTabProperties) obj.StartVDist),
                GetPropertyName(Of cTabProperties, Double)(Function(obj As cTabProperties) obj.EndVDist),
                GetPropertyName(Of cTabProperties, Double)(Function(obj As cTabProperties) obj.StartHDist),
                GetPropertyName(Of cTabProperties, Double)(Function(obj As cTabProperties) obj.EndHDist)
                }
            End Sub
        End Class
    End Class

#End Region
End Class
