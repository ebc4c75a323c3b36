' Models one stay-cable set of a bridge: cable count, one diameter per cable, start and end
' heights on the pylon, and start and end distances along the deck. The pylon lines and deck paths
' are not stored by the stream; callers reset them with ClearCLines and rebuild them through
' AddToVLines and AddToHPaths before GetGeometicMesh or GetCableObjects run. Both of those methods
' place cable n by stepping evenly between the start and end values. The nested cTabProperties
' page forwards every grid edit to the outer setters, so their limits apply to grid input. Two
' modal UITypeEditors at the end edit soil layer data and the cable diameter array.
Imports System.ComponentModel
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Gr3D
Imports ZENLELIX.NAUtil.Common
Imports System.Drawing.Design
Imports LorbeTor

<TypeConverter(GetType(cStayCablePattern.PropertyNameSorter))>
<cClassID("cb2a3d6e-5af6-4693-865b-e9847afeb584")>
Public Class cStayCablePattern
    Inherits cBridgeComponent
    ''' <summary>
    ''' Written by WriteSelf; ReadSelf rejects any stored version of 0 or below or above this value.
    ''' </summary>
    Private Const s_ClassVersion As Integer = 2
    Private m_PatternType As StayCablePatternTypes
    Private m_NCables As Integer
    ''' <summary>
    ''' The mesh and cable loops read Data(n) for cable n from 1 to NCables, so Data needs at least
    ''' NCables + 1 entries. The Diameters setter derives the count as Data.Length - 1.
    ''' </summary>
    Private m_Diameters As cGeneralDoubleArray
    ''' <summary>
    ''' Heights on the pylon, measured upward from the Z of the first point of each deck path.
    ''' </summary>
    Private m_StartVDist As Double
    Private m_EndVDist As Double
    ''' <summary>
    ''' Distances along the deck in X, measured from the pylon point of each cable, toward +X on the
    ''' Right side and -X on the Left.
    ''' </summary>
    Private m_StartHDist As Double
    Private m_EndHDist As Double
    ''' <summary>
    ''' Read as Item(1) to Item(Count), one pylon line per cable plane, paired by index with
    ''' m_HPaths.
    ''' </summary>
    Private m_VLines As sLines3D
    ''' <summary>
    ''' Slot 0 is a placeholder: ClearCLines and AddToHPaths put the first real path at index 1,
    ''' matching the 1-based m_VLines.
    ''' </summary>
    Private m_HPaths() As sPoints3D
    Private m_Location As eLeftRight
    ''' <summary>
    ''' Upper limit for StartDistX and EndDistX. While it is 0, those setters refuse any positive
    ''' value.
    ''' </summary>
    Public Property SpanLength As Double   'm
    ''' <summary>
    ''' Upper limit for StartHeight and EndHeight; while it is 0, any positive height is refused.
    ''' </summary>
    Public Property HeightAboveDeck As Double

    Public Sub New()
        Me.New(True)
    End Sub

    ''' <summary>
    ''' With False, base Initialize is skipped and the fields keep their type defaults until a
    ''' caller fills them.
    ''' </summary>
    Public Sub New(ByVal DoInitialize As Boolean)
        MyBase.New(False)
        If DoInitialize Then
            Initialize()
        End If
    End Sub

    ''' <summary>
    ''' Copies through InitializeMeFrom. A Nothing argument gets the default harp setup instead.
    ''' </summary>
    Public Sub New(ByVal value As cStayCablePattern)
        MyBase.New(False)
        InitializeMeFrom(value)
    End Sub

    ''' <summary>
    ''' Stores the given objects as passed. m_Location keeps its default value, and ImageName is not
    ''' set here.
    ''' </summary>
    Public Sub New(ByVal inPatternType As StayCablePatternTypes, ByVal inNCables As Integer, ByVal inDiameters As cGeneralDoubleArray, ByVal inVLines As sLines3D, ByVal inStartVDist As Double, ByVal inEndVDist As Double, ByVal inHPaths As sPoints3D(), ByVal inStartHDist As Double, ByVal inEndHDist As Double)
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

    ''' <summary>
    ''' Copies from another cStayCablePattern. Nothing or any other model type falls through to the
    ''' default setup at the end.
    ''' </summary>
    Protected Overrides Sub InitializeMeFrom(inValue As cModelBase)
        MyBase.InitializeMeFrom(inValue)
        Dim doInit As Boolean = True
        If inValue IsNot Nothing Then
            Dim value As cStayCablePattern = TryCast(inValue, cStayCablePattern)
            If value IsNot Nothing Then
                doInit = False
                ' m_HPaths is an array, so the copy and its source share the same path array.
                ' SpanLength and HeightAboveDeck are not copied here.
                m_PatternType = value.m_PatternType
                m_Location = value.m_Location
                m_NCables = value.m_NCables
                If value.m_Diameters IsNot Nothing Then
                    ' The diameter values are cloned, so editing the copy's diameters leaves the
                    ' source's Data unchanged.
                    m_Diameters = New cGeneralDoubleArray(0)
                    m_Diameters.Data = CType(value.m_Diameters.Data.Clone, Double())
                    m_Diameters.StartIndex = value.m_Diameters.StartIndex
                    m_Diameters.EndIndex = value.m_Diameters.EndIndex
                Else
                    m_Diameters = Nothing
                End If
                m_StartVDist = value.m_StartVDist
                m_EndVDist = value.m_EndVDist
                m_StartHDist = value.m_StartHDist
                m_EndHDist = value.m_EndHDist
                m_VLines = value.m_VLines
                m_HPaths = value.m_HPaths
            End If 'if value<> null
        End If '   if inValue<> null
        ' Defaults: a harp pattern with 10 cables, diameter slots starting at index 1, and an
        ' ImageName without the location suffix that the PatternType and Location setters add.
        If doInit Then
            Call InitializeDefaultValues()
            m_PatternType = StayCablePatternTypes.Harp
            m_NCables = 10
            m_Diameters = New cGeneralDoubleArray(m_NCables)
            m_Diameters.StartIndex = 1
            ImageName = "Cables_Harp"
        End If
    End Sub

    ''' <summary>
    ''' Sets default distances in the database length unit. Inches give 402 and 1200; feet scale
    ''' these by 1/12 to 33.5 and 100. Metres give 10 and 30, centimetres 1000 and 3000, millimetres
    ''' 10000 and 30000. Any other unit matches no Case, so the four distances are left unchanged.
    ''' </summary>
    Private Sub InitializeDefaultValues()
        Dim scale As Double = 1
        Select Case ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit
            Case eLengthUnitType.inches, eLengthUnitType.ft
                If ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = eLengthUnitType.ft Then
                    scale = 1 / 12
                Else
                    scale = 1
                End If
                m_StartVDist = 402 * scale
                m_EndVDist = 1200 * scale
                m_StartHDist = 402 * scale
                m_EndHDist = 1200 * scale
            Case eLengthUnitType.mm, eLengthUnitType.cm, eLengthUnitType.m
                If ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = eLengthUnitType.m Then
                    scale = 1
                ElseIf ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = eLengthUnitType.cm Then
                    scale = 100
                Else
                    scale = 1000
                End If
                m_StartVDist = 10 * scale
                m_EndVDist = 30 * scale
                m_StartHDist = 10 * scale
                m_EndHDist = 30 * scale

        End Select
    End Sub

    ''' <summary>
    ''' Goes through the copy constructor, so it copies exactly what InitializeMeFrom copies.
    ''' </summary>
    Public Overrides Function Clone() As cModelBase
        Return New cStayCablePattern(Me)
    End Function
    ''' <summary>
    ''' Both this setter and PatternType rebuild ImageName from the pattern and the side, for
    ''' example "Cables_Harp_Right".
    ''' </summary>
    <Browsable(False)>
    Public Property Location As eLeftRight
        Get
            Return m_Location
        End Get
        Set(ByVal value As eLeftRight)
            m_Location = value
            ImageName = String.Format("Cables_{0}_{1}", m_PatternType, m_Location.ToString())
        End Set
    End Property
    <Browsable(False)>
    Public Property PatternType As StayCablePatternTypes
        Get
            Return m_PatternType
        End Get
        Set(ByVal value As StayCablePatternTypes)
            m_PatternType = value
            ImageName = String.Format("Cables_{0}_{1}", m_PatternType, m_Location.ToString())
        End Set
    End Property
    ''' <summary>
    ''' Growing the count fills every added diameter slot with the old last diameter. The setter
    ''' needs m_Diameters with at least one value, because it reads the last entry before resizing.
    ''' </summary>
    <Browsable(False)>
    Public Property NCables As Integer
        Get
            Return m_NCables
        End Get
        Set(ByVal value As Integer)
            m_NCables = value
            Dim lastDiam As Double = m_Diameters.Data(m_Diameters.Data.Length - 1)
            Dim lastLength As Integer = m_Diameters.Data.Length
            m_Diameters.ReDimPreserveArray(value)

            If m_Diameters.Data.Length > lastLength Then
                For i As Integer = lastLength To Me.m_Diameters.Data.Length - 1
                    m_Diameters.Data(i) = lastDiam
                Next
            End If
        End Set
    End Property
    ''' <summary>
    ''' Expects a non-null array. Entry 0 is not counted, so 11 entries give NCables = 10.
    ''' </summary>
    <Browsable(False)>
    Public Property Diameters As cGeneralDoubleArray
        Get
            Return m_Diameters
        End Get
        Set(ByVal value As cGeneralDoubleArray)
            m_Diameters = value
            m_NCables = value.Data.Length - 1
        End Set
    End Property
    ''' <summary>
    ''' Out-of-range values are dropped with no error. Example: with HeightAboveDeck 50 and
    ''' EndHeight 30, setting 35 is ignored and 20 is kept. To move both heights past the current
    ''' end, set EndHeight first.
    ''' </summary>
    <Browsable(False)>
    Public Property StartHeight As Double   'm
        Get
            Return m_StartVDist
        End Get
        Set(ByVal value As Double)
            If value <= HeightAboveDeck AndAlso value <= m_EndVDist Then _
                m_StartVDist = value
        End Set
    End Property
    ''' <summary>
    ''' Accepted only when it is no more than HeightAboveDeck and at least StartHeight; equal start
    ''' and end heights are allowed.
    ''' </summary>
    <Browsable(False)>
    Public Property EndHeight As Double    'm
        Get
            Return m_EndVDist
        End Get
        Set(ByVal value As Double)
            If value <= HeightAboveDeck AndAlso value >= m_StartVDist Then _
                m_EndVDist = value
        End Set
    End Property
    ''' <summary>
    ''' Unlike the heights, the start must stay strictly below the end distance; a rejected value is
    ''' dropped silently.
    ''' </summary>
    <Browsable(False)>
    Public Property StartDistX As Double       'm
        Get
            Return m_StartHDist
        End Get
        Set(ByVal value As Double)
            If value <= SpanLength AndAlso value < m_EndHDist Then _
                m_StartHDist = value
        End Set
    End Property
    ''' <summary>
    ''' Must stay strictly above StartDistX and no more than SpanLength; a rejected value is dropped
    ''' silently.
    ''' </summary>
    <Browsable(False)>
    Public Property EndDistX As Double          'm
        Get
            Return m_EndHDist
        End Get
        Set(ByVal value As Double)
            If value <= SpanLength AndAlso value > m_StartHDist Then _
                m_EndHDist = value
        End Set
    End Property

    ''' <summary>
    ''' X of the first point of the first pylon line, or 0 when no lines have been added yet.
    ''' </summary>
    Public Function VLineX0() As Double
        Dim vx0 As Double = 0
        If m_VLines.Count() > 0 Then _
           vx0 = m_VLines(1).Pt1.X
        Return vx0
    End Function

    ''' <summary>
    ''' Deck X of the first cable foot: the pylon X plus StartDistX on the Right, minus it on the
    ''' Left. Example: a pylon at 100 with StartDistX 10 gives 110 on the Right and 90 on the Left.
    ''' </summary>
    Public Function GetX1() As Double
        Dim x As Double
        If m_Location = eLeftRight.Right Then
            x = VLineX0() + StartDistX
        Else
            x = VLineX0() - StartDistX
        End If
        Return x
    End Function
    Public Function GetX2() As Double
        Dim x As Double
        If m_Location = eLeftRight.Right Then
            x = VLineX0() + EndDistX
        Else
            x = VLineX0() - EndDistX
        End If
        Return x
    End Function
    ''' <summary>
    ''' Must read the entries in the order WriteSelf writes them. A version 1 stream carries none of
    ''' this class's fields and reads only base data. Location, SpanLength, HeightAboveDeck and the
    ''' cable lines are not in the stream.
    ''' </summary>
    Protected Overrides Sub ReadSelf(ByVal stream As IStreamRead)
        If stream Is Nothing Then _
          Throw New cException(cException.eType.NullArgument)
        With stream
            .ReadStart()
            Dim ClassVersion As Int32 = 0
            .Read("s_ClassVersion", ClassVersion)
            If ClassVersion <= 0 OrElse ClassVersion > s_ClassVersion Then _
                Throw New cException(cException.eType.InvalidVersion)
            If ClassVersion >= 2 Then
                .Read("PatternType", m_PatternType)
                .Read("NCables", m_NCables)
                Dim diameters() As Double = Nothing
                .Read("Diameters", diameters)
                If diameters Is Nothing Then
                    m_Diameters = Nothing
                Else
                    m_Diameters = New cGeneralDoubleArray(0)
                    m_Diameters.Data = diameters
                    ' The index entries exist only when diameters were written, which mirrors the
                    ' Nothing check in WriteSelf.
                    .Read("StartIndex", m_Diameters.StartIndex)
                    .Read("EndIndex", m_Diameters.EndIndex)
                End If
                .Read("StartVDist", m_StartVDist)
                .Read("EndVDist", m_EndVDist)
                .Read("StartHDist", m_StartHDist)
                .Read("EndHDist", m_EndHDist)
            End If
            If ClassVersion <= 2 Then
                MyBase.ReadSelf(stream)
            Else
                Throw New cException(cException.eType.InvalidVersion)
            End If

            .ReadEnd()
        End With
    End Sub

    Protected Overrides Sub WriteSelf(ByVal stream As IStreamWrite)
        If stream Is Nothing Then _
            Throw New cException(cException.eType.NullArgument)
        With stream
            ' The version, the pattern fields and then the base data. The cable lines and
            ' paths are not written: the bridge sets them again from its deck and pylons.
            .WriteStart(Me.GetType.ToString())
            .Write("s_ClassVersion", s_ClassVersion)
            .Write("PatternType", m_PatternType)
            .Write("NCables", m_NCables)
            ' With no diameters this writes Nothing and then skips both index entries; ReadSelf
            ' relies on that pairing.
            .Write("Diameters", If(m_Diameters Is Nothing, Nothing, m_Diameters.Data))
            If m_Diameters IsNot Nothing Then
                .Write("StartIndex", m_Diameters.StartIndex)
                .Write("EndIndex", m_Diameters.EndIndex)
            End If
            .Write("StartVDist", m_StartVDist)
            .Write("EndVDist", m_EndVDist)
            .Write("StartHDist", m_StartHDist)
            .Write("EndHDist", m_EndHDist)
            MyBase.WriteSelf(stream)
            .WriteEnd()
        End With
    End Sub
    ''' <summary>
    ''' Leaves m_HPaths with one empty slot 0, so the next AddToHPaths goes to index 1 and pairs
    ''' with m_VLines.Item(1).
    ''' </summary>
    Public Sub ClearCLines()
        m_VLines = New sLines3D(0)
        ReDim m_HPaths(0)
    End Sub
    ''' <summary>
    ''' Clears only the pylon lines; the deck paths stay as they were.
    ''' </summary>
    Public Sub ClearVCLines()
        m_VLines = New sLines3D(0)
    End Sub
    Public Sub AddToVLines(ByVal inLine As sLine3D)
        m_VLines.Add(inLine)
    End Sub
    ''' <summary>
    ''' Appends at the next index. Starting from Nothing, it creates slots 0 and 1 and fills 1.
    ''' After ClearCLines the bound is 0, so paths go to 1, 2, and so on.
    ''' </summary>
    Public Sub AddToHPaths(ByVal inPath As sPoints3D)
        If m_HPaths Is Nothing Then
            ReDim m_HPaths(1)
            m_HPaths(1) = inPath
        Else
            Dim i0 As Integer = m_HPaths.GetUpperBound(0) + 1
            ReDim Preserve m_HPaths(i0)
            m_HPaths(i0) = inPath
        End If
    End Sub

    ''' <summary>
    ''' Needs a deck path for every pylon line at the same index, plus NCables + 1 diameter entries.
    ''' On each plane, the deck line runs from the path's point 1 to its point Count - 1. Cable n
    ''' starts on the pylon at deck Z plus its height and ends on the deck line at the pylon X plus
    ''' or minus its distance. Example: on the Right, with the pylon at X 0, the deck at Z 5 and
    ''' cable 1 at 10 and 10, the cable runs from Z 15 on the pylon to X 10 on the deck.
    ''' </summary>
    Public Overrides Function GetGeometicMesh(ByVal inDS As cDisplaySettings) As cGMEntities
        inDS.MeshPrefs.ParentType = "Cables"
        Dim meshentities As cGMEntities = New cGMEntities(0)
        Dim mymeshes As Boolean = False
        Dim vcount As Integer = m_HPaths.Count - 1
        Dim mult As Integer = 1
        ' Cable n sits at StartVDist + (n - 1) * space on the pylon and StartHDist + (n - 1) *
        ' dSpace along the deck, so cable 1 is at the start distances and cable NCables at the
        ' end distances. With 10 cables from 10 to 30, space is 20 / 9, about 2.222. A single
        ' cable sits at the start distances.
        Dim space As Double = If(m_NCables > 1, (m_EndVDist - m_StartVDist) / (m_NCables - 1), 0.0)
        Dim dSpace As Double = If(m_NCables > 1, (m_EndHDist - m_StartHDist) / (m_NCables - 1), 0.0)
        Dim endX2 As Double = 0
        ' Left-side cables run toward -X from their pylon point.
        If m_Location = eLeftRight.Left Then mult = -1
        For vpath As Integer = 1 To m_VLines.Count
            Dim vline As sLine3D = m_VLines.Item(vpath)
            vcount = m_HPaths(vpath).Points.Count - 1
            Dim hLine As sLine3D = New sLine3D(m_HPaths(vpath).Points(1), m_HPaths(vpath).Points(vcount))
            For n As Integer = 1 To m_NCables
                Dim Z As Double = hLine.Pt1.Z + (m_StartVDist + (n - 1) * space)
                Dim p1 As sPoint3D = vline.GetPointAtZ(Z)
                endX2 = p1.X + (m_StartHDist + (n - 1) * dSpace) * mult
                Dim p2 As sPoint3D = hLine.GetPointAtX(endX2)
                If mymeshes Then
                    Dim aCable As New cGMLine(p1, p2, "")
                    aCable.AssignColor(xApp.DisplaySettings.GetColorForObjectTag(Me, BridgeObjectDisplayTags.Cable))
                    meshentities.Add(aCable)
                Else
                    ' The cylinder radius is half the cable's stored diameter.
                    Dim aCable As New sCylinder(m_Diameters.Data(n) / 2, p1, p2)
                    Dim acableEnts As cGMEntities = aCable.GetGlobalMesh(inDS.MeshPrefs, 0, 0)
                    acableEnts.AssignColor(xApp.DisplaySettings.GetColorForObjectTag(Me, BridgeObjectDisplayTags.Cable))
                    meshentities.Add(acableEnts)
                End If
            Next
        Next
        Return meshentities
    End Function

    ''' <summary>
    ''' Places cables exactly as GetGeometicMesh does and returns analysis cables instead of mesh.
    ''' Each cable's property is looked up from its diameter, and each cable joins the group named
    ''' from the stage group and the plane index. Example: with a stage group named "A", cables on
    ''' the second plane go to "A-2".
    ''' </summary>
    Public Overrides Function GetCableObjects(ByVal inOpts As sSAPMeshOptions, ByVal inMod As cSapModel) As cSAPCables

        Dim cables As cSAPCables = New cSAPCables
        Dim vcount As Integer = m_HPaths.Count - 1
        Dim mult As Integer = 1
        Dim space As Double = If(m_NCables > 1, (m_EndVDist - m_StartVDist) / (m_NCables - 1), 0.0)
        Dim dSpace As Double = If(m_NCables > 1, (m_EndHDist - m_StartHDist) / (m_NCables - 1), 0.0)
        Dim endX2 As Double = 0
        If m_Location = eLeftRight.Left Then mult = -1
        For vpath As Integer = 1 To m_VLines.Count
            Dim vline As sLine3D = m_VLines.Item(vpath)
            vcount = m_HPaths(vpath).Points.Count - 1
            Dim hLine As sLine3D = New sLine3D(m_HPaths(vpath).Points(1), m_HPaths(vpath).Points(vcount))
            For n As Integer = 1 To m_NCables
                Dim stage As String = m_StageGroup.Name & "-" & vpath.ToString()
                Dim ZB As Double = hLine.Pt1.Z + (m_StartVDist + (n - 1) * space)
                Dim p1 As sPoint3D = vline.GetPointAtZ(ZB)
                endX2 = p1.X + (m_StartHDist + (n - 1) * dSpace) * mult
                Dim p2 As sPoint3D = hLine.GetPointAtX(endX2)
                Dim cable As New cSAPCable
                With cable
                    .Pt1 = New cSAPPoint(p1.X, p1.Y, p1.Z)
                    .Pt2 = New cSAPPoint(p2.X, p2.Y, p2.Z)

                    .Diameter = m_Diameters.Data(n)
                    .CableProp = inMod.GetCableProperty("Cable", eStandardMatUsage.Cables, .Diameter)
                    .AddGroup(stage)
                End With
                cables.Add(cable)
            Next
        Next
        Return cables
    End Function
    ''' <summary>
    ''' Builds a new cTabProperties over this object on each read; the setter does nothing.
    ''' </summary>
    <Browsable(False)>
    Public Overrides Property SubPropertyObjects() As List(Of cSubProperyObject)
        Get
            Dim sub1 As List(Of cSubProperyObject) = New List(Of cSubProperyObject)
            sub1.Add(New cTabProperties(Me, "Properties"))
            Return sub1
        End Get
        Set(ByVal value As List(Of cSubProperyObject))
            'readonly! does not set
        End Set

    End Property

    ''' <summary>
    ''' The outer class's sort list is empty. The order the grid shows comes from
    ''' cTabProperties.PropertyNameSorter.
    ''' </summary>
    Public Class PropertyNameSorter
        Inherits cPropertyNameSorterBase

        Public Sub New()
            SortOrder = {
            }
        End Sub

    End Class

    ''' <summary>
    ''' These nested attribute classes report cStayCablePattern through MyType, which their base
    ''' classes take as the type the attribute text belongs to.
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
                'gets translation for category
                Return Global.ZENLELIX.ZenvoTia.cI18N.GT(Category, MyType.FullName)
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

    ' This class specifies user table and field text. 
    ' When a field is shown in the user table the UserFieldText will be used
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

    ''' <summary>
    ''' Grid page for the pattern. Each property passes through to the parent, so the parent's range
    ''' checks apply, and a refused value makes the grid show the old value again. Each
    ''' ShouldSerialize method returns False, so the grid never shows these values as changed from a
    ''' default, and designers do not persist them.
    ''' </summary>
    <TypeConverter(GetType(cTabProperties.PropertyNameSorter))>
    Private Class cTabProperties
        Inherits cSubProperyObject
        Protected Const CategoryGeneral As String = "General\3"
        Protected Const CategoryCablesonPylon As String = "Cables on Pylon\2"
        Protected Const CategoryCablesonDeck As String = "Cables on Deck\1"
        <Browsable(False)> _
        Public Property Parent As cStayCablePattern

        Public Sub New(ByVal inObj As cStayCablePattern, ByVal inCap As String)
            Me.Parent = inObj
            Caption = inCap
            UpdateBrowsableProperties() 'Finalize all browseable properties for this group
        End Sub

        ''' <summary>
        ''' Hidden from the grid, but still in the sort order below.
        ''' </summary>
        <Browsable(False)>
        <[ReadOnly](False)>
        <cModelNamed.cCategory(CategoryGeneral)>
        <cDisplayName("Color")>
        <cModelNamed.cDescription("Display Color.")>
        Public Property DisplayColor As Drawing.Color
            Get
                Return Parent.DisplayColor
            End Get
            Set(value As Drawing.Color)
                Parent.DisplayColor = value
            End Set
        End Property
        Private Function ShouldSerializeDisplayColor() As Boolean
            Return False
        End Function

        <Browsable(True)>
        <[ReadOnly](False)>
        <cModelNamed.cCategory(CategoryGeneral)>
        <cDisplayName("Cable Pattern")>
        <cModelNamed.cDescription("Cable Pattern.")>
        <TypeConverter(GetType(cEnumTypeConverter))>
        Public Property PatternType As StayCablePatternTypes
            Get
                Return Parent.PatternType
            End Get
            Set(ByVal value As StayCablePatternTypes)
                Parent.PatternType = value

            End Set
        End Property
        Private Function ShouldSerializePatternType() As Boolean
            Return False
        End Function
        <Browsable(True)>
        <[ReadOnly](False)>
        <cModelNamed.cCategory(CategoryGeneral)>
        <cDisplayName("Number of cables, N")>
        <cModelNamed.cDescription("Number of cables in this set.")>
        <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)), TypeConverter(GetType(cGlobalConverter))>
        Public Property NCables As Integer
            Get
                Return Parent.NCables
            End Get
            Set(ByVal value As Integer)
                Parent.NCables = value
            End Set
        End Property
        Private Function ShouldSerializeNCables() As Boolean
            Return False
        End Function
        <Browsable(True)>
        <[ReadOnly](False)>
        <cModelNamed.cCategory(CategoryGeneral)>
        <cDisplayName("Cable Diameters")>
        <cModelNamed.cDescription("Individual Cable Diameters.")>
        <Editor(GetType(cCableDiametersEditor), GetType(UITypeEditor)), TypeConverter(GetType(TypeConverter))>
        Public Property Diameters As cGeneralDoubleArray
            Get
                ' Resyncs the count from the array length on every read. Example: 11 entries give
                ' m_NCables = 10. Because the count is always one less than Count, this runs on
                ' each read and assigns the same count again.
                If Parent.Diameters.Data.Count <> Parent.m_NCables Then _
                    Parent.m_NCables = Parent.Diameters.Data.Count - 1
                Return Parent.Diameters
            End Get
            Set(ByVal value As cGeneralDoubleArray)
                Parent.Diameters = value
            End Set
        End Property
        Private Function ShouldSerializeDiameters() As Boolean
            Return False
        End Function
        ''' <summary>
        ''' Goes through StartHeight, so values above HeightAboveDeck or above the end height are
        ''' dropped.
        ''' </summary>
        <Browsable(True)>
        <[ReadOnly](False)>
        <cModelNamed.cCategory(CategoryCablesonPylon)>
        <cDisplayName("Start Height on Pylon, H1")>
        <cModelNamed.cDescription("Height of the first cable on the Pylon from top of Deck. Limited by H2 and total height of pylon.")>
        <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)), TypeConverter(GetType(cGlobalConverter))>
        Public Property StartVDist As Double   'm
            Get
                Return Parent.StartHeight
            End Get
            Set(ByVal value As Double)
                Parent.StartHeight = value
            End Set
        End Property
        Private Function ShouldSerializeStartVDist() As Boolean
            Return False
        End Function
        <Browsable(True)>
        <[ReadOnly](False)>
        <cModelNamed.cCategory(CategoryCablesonPylon)>
        <cDisplayName("End Height on Pylon, H2")>
        <cModelNamed.cDescription("Height of the last cable on the Pylon from top of Deck.Limited by H1 and total height of pylon.")>
        <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)), TypeConverter(GetType(cGlobalConverter))>
        Public Property EndVDist As Double   'm
            Get
                Return Parent.EndHeight
            End Get
            Set(ByVal value As Double)
                Parent.EndHeight = value
            End Set
        End Property
        Private Function ShouldSerializeEndVDist() As Boolean
            Return False
        End Function
        ''' <summary>
        ''' Goes through EndDistX, which must stay above X1 and within SpanLength.
        ''' </summary>
        <Browsable(True)>
        <[ReadOnly](False)>
        <cModelNamed.cCategory(CategoryCablesonDeck)>
        <cDisplayName("End Dist on Deck, X2")>
        <cModelNamed.cDescription("Distance of the last cable farthest from the center of the pylon. Limited by X1 and span length of deck.")>
        <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)), TypeConverter(GetType(cGlobalConverter))>
        Public Property EndDistX As Double   'm
            Get
                Return Parent.EndDistX
            End Get
            Set(ByVal value As Double)
                Parent.EndDistX = value
            End Set
        End Property
        Private Function ShouldSerializeEndDistX() As Boolean
            Return False
        End Function
        <Browsable(True)>
        <[ReadOnly](False)>
        <cModelNamed.cCategory(CategoryCablesonDeck)>
        <cDisplayName("Start Dist on Deck, X1")>
        <cModelNamed.cDescription("Distance of the first cable nearest to the center of the pylon. Limited by X2 and span length of deck.")>
        <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)), TypeConverter(GetType(cGlobalConverter))>
        Public Property StartDistX As Double   'm
            Get
                Return Parent.StartDistX
            End Get
            Set(ByVal value As Double)
                Parent.StartDistX = value
            End Set
        End Property
        Private Function ShouldSerializeStartDistX() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Adds nothing beyond the base behaviour.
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

        ''' <summary>
        ''' Order in the grid: color, pattern, count, diameters, H1, H2, X1, X2. X1 comes before X2
        ''' here even though EndDistX is declared first.
        ''' </summary>
        Public Class PropertyNameSorter
            Inherits cPropertyNameSorterBase

            Public Sub New()
                SortOrder = {
                    GetPropertyName(Function(obj As cTabProperties) obj.DisplayColor),
                     GetPropertyName(Function(obj As cTabProperties) obj.PatternType),
                     GetPropertyName(Function(obj As cTabProperties) obj.NCables),
                     GetPropertyName(Function(obj As cTabProperties) obj.Diameters),
                     GetPropertyName(Function(obj As cTabProperties) obj.StartVDist),
                     GetPropertyName(Function(obj As cTabProperties) obj.EndVDist),
                     GetPropertyName(Function(obj As cTabProperties) obj.StartDistX),
                     GetPropertyName(Function(obj As cTabProperties) obj.EndDistX)}
            End Sub

        End Class

    End Class 'cTabProperties class

End Class 'cStayCablePattern class

''' <summary>
''' Modal grid editor for soil data. It builds a table with one row per layer holding a 1-based row
''' number, the layer thickness and Ks. On OK it writes the edited table back into the same object
''' and returns that object. Any exception is shown in a message box, and the value is returned as
''' it came in.
''' </summary>
Public Class cSoilDataForKEditor
    Inherits UITypeEditor

    Public Sub New()
    End Sub

    Public Overrides Function GetEditStyle(context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function

    Public Overrides Function EditValue(context As ITypeDescriptorContext, provider As IServiceProvider, value As Object) As Object
        Try
            Dim lengthUnit As ZENLELIX.ZenvoTia.cDisplayUnit.eType = cDisplayUnit.eType.Length
            Dim ksUnit As ZENLELIX.ZenvoTia.cDisplayUnit.eType = cDisplayUnit.eType.KsUnitM
            Dim lenLabel As String = ZENLELIX.NAUtil.Common.xApp.UnitLabel(lengthUnit)
            Dim ksLabel As String = ZENLELIX.NAUtil.Common.xApp.UnitLabel(ksUnit)

            Dim LayerKsEditor As fArrayEditor1D = New fArrayEditor1D()
            Dim TbIO As DataTable = New DataTable()
            LayerKsEditor.ShowDefault = False
            LayerKsEditor.Column1Unit = lengthUnit
            LayerKsEditor.Column2Unit = ksUnit

            TbIO.Columns.Add(" ")
            TbIO.Columns.Add(String.Format("Layer Thickness, {0}", lenLabel))
            TbIO.Columns.Add(String.Format("Ks, {0}", ksLabel))

            ' The value must be a cSoilDataForK. Any other type fails the cast, and the outer
            ' Catch reports it.
            Dim data As cSoilDataForK = CType(value, cSoilDataForK)

            Dim count As Integer = 1
            For Each layer As cSoilKVal In data.Layers
                Dim row As DataRow = TbIO.NewRow()
                row.ItemArray = New Object() {count, layer.Thickness, layer.KVal}
                TbIO.Rows.Add(row)
                count += 1
            Next

            LayerKsEditor.Text = "KS"
            LayerKsEditor.DataSource = TbIO

            ' The inner Finally disposes the dialog even when UpdateFromDataTable throws.
            Try
                If LayerKsEditor.ShowDialog() = DialogResult.OK Then
                    data.UpdateFromDataTable(LayerKsEditor.DataSource)
                End If
            Finally
                LayerKsEditor.Dispose()
            End Try
            Return value
        Catch ex As Exception
            MsgBox(ex.Message)
            Return value
        End Try
        Return Nothing
    End Function
End Class

''' <summary>
''' Modal grid editor for the diameter array. On OK it returns the dialog's Column2, which the grid
''' passes to the Diameters setter; that setter then resets NCables to the new length minus one.
''' Cancel returns the original array.
''' </summary>
Public Class cCableDiametersEditor
    Inherits UITypeEditor

    Public Sub New()
    End Sub

    Public Overrides Function GetEditStyle(context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function

    Public Overrides Function EditValue(context As ITypeDescriptorContext, provider As IServiceProvider, value As Object) As Object
        Try
            Dim lenLabel As String = ZENLELIX.NAUtil.Common.xApp.UnitLabel(cDisplayUnit.eType.Length)
            Dim diamEditor As fArrayEditor1D = New fArrayEditor1D()
            diamEditor.Text = "Cable Diameters"
            diamEditor.CaptionColumn1 = "Cables"
            diamEditor.CaptionColumn2 = String.Format("Diameter, {0}", lenLabel)
            diamEditor.Column2 = CType(value, cGeneralDoubleArray)
            diamEditor.CaptionPrefix = "Cable"
            diamEditor.Column2Unit = cDisplayUnit.eType.Length
            If diamEditor.ShowDialog() = DialogResult.OK Then
                value = diamEditor.Column2
            End If
            diamEditor.Dispose()
            Return value
        Catch ex As Exception
            MsgBox(ex.Message)
            Return value
        End Try
        Return Nothing
    End Function
End Class
