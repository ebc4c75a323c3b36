' Models a bridge pier as a vertical centerline that runs down from its reference point (X0, Y0,
' Z0) by TotalHeight, with optional transom dimensions and its own footing and pile group. Setting
' TotalHeight or X0 moves the footing and pile to the bottom end of that centerline, which
' GetCLine supplies. Copies go through the copy constructor and InitializeMeFrom, which clone the
' footing and pile. Persistence writes the pier fields before the base data and reads them back in
' that order under a class-version check. A nested tab object shows TotalHeight and X0 in a
' property grid by forwarding both to the parent pier.
Imports ZENLELIX.ZenvoTia.StringTools
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.cUnitsManager
Imports ZENLELIX.NAUtil
Imports System.Linq.Expressions
Imports System.Windows.Forms
Imports ZENLELIX.NAUtil.Gr3D
Imports System.ComponentModel
Imports System.Drawing.Design

<cClassID("55991e85-f2e9-4ca2-9ddf-bf82433a1347")> _
<TypeConverterAttribute(GetType(cBridgePier.PropertyNameSorter))> _
Public Class cBridgePier
    Inherits cBridgeComponent

    ''' <summary>
    ''' Written into every stream by WriteSelf; ReadSelf rejects any stored version above this
    ''' value, so a file written under a higher number fails to load here.
    ''' </summary>
    Private Const s_ClassVersion As Integer = 2 'Class version
    ''' <summary>
    ''' Distance from Z0 down to the pier bottom; a positive value puts the bottom below Z0.
    ''' </summary>
    Protected m_TotalHeight As Double
    Protected m_PierType As BridgePierType
    ''' <summary>
    ''' The transom fields are set together by SetTransom; GetTransomAsFrames splits TransomLength
    ''' evenly on both sides of Y0.
    ''' </summary>
    Public HasTransom As Boolean
    Public TransomWidth As Double
    Public TransomDepth As Double
    Public TransomLength As Double

    'Component data
    Public Footing As cFoundation
    ''' <summary>
    ''' Footing and Pile may be Nothing; the TotalHeight and X0 setters move them only when Footing
    ''' is present.
    ''' </summary>
    Public Pile As cPileGroup

    Public Class PropertyNameSorter
        Inherits cPropertyNameSorterBase
        Public Sub New()
            MyBase.New()
            'Declaration of the sort order of the properties 
            SortOrder = New String() {}
        End Sub
    End Class

#Region "Descriptions"
    Public Class cDescriptionAttribute : Inherits cDescriptionAttributeBase

        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub

        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cBridgePier)
            End Get
        End Property

    End Class

    Public Class cCategoryAttribute : Inherits cCategoryAttributeBase

        Public Sub New(ByVal CategoryData As String)
            MyBase.New(CategoryData)
        End Sub

        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cBridgePier)
            End Get
        End Property

        ''' <summary>
        ''' Looks up the localized category text through cI18N.GT, keyed by the category string and
        ''' the full name of cBridgePier.
        ''' </summary>
        Public ReadOnly Property Description() As String
            Get
                Return cI18N.GT(Category, MyType.FullName)
            End Get
        End Property
    End Class

    Public Class cDisplayNameAttribute : Inherits cDisplayNameAttributeBase

        Public Sub New(ByVal DisplayText As String)
            MyBase.New(DisplayText)
        End Sub

        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cBridgePier)
            End Get
        End Property

    End Class

    Public Class cUserTableAttribute : Inherits cUserTableAttributeBase

        Public Sub New(ByVal DefaultUserFieldName As String, ByVal ShowField As Boolean, Optional ByVal RepeatFieldAtTableBreaks As Boolean = False)
            MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
        End Sub

        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cBridgePier)
            End Get
        End Property
    End Class

#End Region


    Public Sub New()
        Me.New(True)
    End Sub
    ''' <summary>
    ''' The base is built with False so that this flag alone decides whether Initialize runs; with
    ''' False, the fields keep their language defaults.
    ''' </summary>
    Public Sub New(ByVal DoInitialize As Boolean)
        MyBase.New(False)
        If (DoInitialize) Then
            MyBase.Initialize()
        End If
    End Sub

    ''' <summary>
    ''' Base initialization is skipped because InitializeMeFrom copies the base data and the pier
    ''' data from the source.
    ''' </summary>
    Public Sub New(ByVal value As cBridgePier)
        MyBase.New(False)
        Me.InitializeMeFrom(value)
    End Sub

    ''' <summary>
    ''' The base copy runs first. If inValue is Nothing or not a cBridgePier, only TotalHeight (set
    ''' to 0) and ImageName (set to empty) are reset; the transom fields, PierType, Footing and Pile
    ''' keep their current values.
    ''' </summary>
    Protected Overrides Sub InitializeMeFrom(inValue As cModelBase)
        MyBase.InitializeMeFrom(inValue)
        Dim DefaultInit As Boolean = True
        If Not (inValue Is Nothing) Then
            Dim MyData As cBridgePier = TryCast(inValue, cBridgePier)
            If Not (MyData Is Nothing) Then
                DefaultInit = False
                Me.m_TotalHeight = MyData.m_TotalHeight
                Me.m_PierType = MyData.m_PierType
                Me.HasTransom = MyData.HasTransom
                Me.TransomDepth = MyData.TransomDepth
                Me.TransomWidth = MyData.TransomWidth
                Me.TransomLength = MyData.TransomLength
                ' Footing and Pile are cloned from the source, so the copy owns its own objects.
                Me.Footing = If(MyData.Footing Is Nothing, Nothing, DirectCast(MyData.Footing.Clone(), cFoundation))
                Me.Pile = If(MyData.Pile Is Nothing, Nothing, DirectCast(MyData.Pile.Clone(), cPileGroup))
            End If
        End If
        If (DefaultInit) Then
            m_TotalHeight = 0
            Me.ImageName = ""
        End If
    End Sub

    ''' <summary>
    ''' Returns a copy made by the copy constructor, so the copy holds its own Footing and Pile
    ''' rather than sharing the source's.
    ''' </summary>
    Public Overrides Function Clone() As cModelBase
        Return New cBridgePier(Me)
    End Function

    <Browsable(False)>
    Public Property TotalHeight As Double
        Get
            Return Me.m_TotalHeight
        End Get
        Set(value As Double)
            Me.m_TotalHeight = value
            If (Not Me.Footing Is Nothing) Then
                Dim cline As sLine3D = Me.GetCLine
                Me.Footing.Z0 = cline.Pt2.Z
                If Not (Me.Pile Is Nothing) Then
                    Me.Pile.Z0 = cline.Pt2.Z
                End If
            End If
        End Set
    End Property

    Public Overrides Property X0 As Double
        Get
            Return MyBase.X0
        End Get
        Set(value As Double)
            MyBase.X0 = value
            If (Not Me.Footing Is Nothing) Then
                Dim cline As sLine3D = Me.GetCLine
                Me.Footing.X0 = cline.Pt2.X
                If Not (Me.Pile Is Nothing) Then
                    Me.Pile.X0 = cline.Pt2.X
                End If
            End If
        End Set
    End Property


    <Browsable(False)>
    Public Property PierType As BridgePierType
        Get
            Return Me.m_PierType
        End Get
        Set(value As BridgePierType)
            Me.m_PierType = value
        End Set
    End Property

    Protected Overrides Sub ReadSelf(ByVal stream As IStreamRead)
        If (stream Is Nothing) Then
            Throw New cException(cException.eType.xDataException)
        Else
            With stream
                ' The read order (start, version, pier data, base data, end) must match the
                ' order WriteSelf writes in.
                .ReadStart()
                Dim I As Integer
                .Read("s_ClassVersion", I)
                ' Class versions 1 (no pier data) and 2 are accepted; any other stored version
                ' throws xBadFileRead.
                If (I <= 0 OrElse s_ClassVersion < I) Then
                    Throw New cException(cException.eType.xBadFileRead)
                End If

                ' A version-1 stream holds no pier fields, so they keep whatever values the object
                ' already had.
                If (I >= 2) Then
                    .Read("TotalHeight", m_TotalHeight)
                    .Read("PierType", m_PierType)
                    .Read("HasTransom", HasTransom)
                    .Read("TransomWidth", TransomWidth)
                    .Read("TransomDepth", TransomDepth)
                    .Read("TransomLength", TransomLength)
                End If

                If (I <= 2) Then
                    MyBase.ReadSelf(stream)
                Else
                    Throw New cException(cException.eType.xBadFileRead)
                End If

                .ReadEnd()
            End With
        End If
    End Sub

    Protected Overrides Sub WriteSelf(ByVal stream As IStreamWrite)
        If (stream Is Nothing) Then
            Throw New cException(cException.eType.xDataException)
        Else
            ' Always writes the current class version, and writes the pier fields before the base
            ' data, which is the order ReadSelf expects.
            stream.WriteStart(Me.GetType.ToString)
            stream.Write("s_ClassVersion", cBridgePier.s_ClassVersion)
            With stream
                .Write("TotalHeight", m_TotalHeight)
                .Write("PierType", m_PierType)
                .Write("HasTransom", HasTransom)
                .Write("TransomWidth", TransomWidth)
                .Write("TransomDepth", TransomDepth)
                .Write("TransomLength", TransomLength)
                MyBase.WriteSelf(stream)
                .WriteEnd()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Arguments are ordered length, width (B), depth (D), and setting them also switches
    ''' HasTransom on.
    ''' </summary>
    Public Sub SetTransom(ByVal inL As Double, ByVal inB As Double, ByVal inD As Double)
        Me.HasTransom = True
        Me.TransomDepth = inD
        Me.TransomWidth = inB
        Me.TransomLength = inL
    End Sub

#Region "IHasGeometry Interface"
    ''' <summary>
    ''' Builds the centerline from the origin down by TotalHeight, rotates it about Z by m_AngZ
    ''' degrees, moves it to the reference point, and extends the bounds by both ends. Rotating
    ''' about Z leaves a vertical line unchanged. Example: X0 = 5, Y0 = 0, Z0 = 10 and height 8 add
    ''' the points (5, 0, 10) and (5, 0, 2).
    ''' </summary>
    Public Overrides Sub UpdateBounds(ByRef inB As Gr3D.sBounds3D)
        Dim sline As New sLine3D(New sPoint3D(0.0, 0.0, 0.0), New sPoint3D(0.0, 0.0, -Me.m_TotalHeight))
        sline.Transform(sMatrix.RotationZ(xApp.DegToRad(Me.m_AngZ)))
        sline.Move(Me.m_X0, Me.m_Y0, Me.m_Z0)
        sline.Pt1.UpdateBounds(inB)
        sline.Pt2.UpdateBounds(inB)
    End Sub
#End Region

    ''' <summary>
    ''' Same centerline as UpdateBounds but without the rotation: from (X0, Y0, Z0) down to Z0 -
    ''' TotalHeight.
    ''' </summary>
    Public Function GetCLine() As sLine3D
        Return New sLine3D(Me.m_X0, Me.m_Y0, Me.m_Z0, Me.m_X0, Me.m_Y0, Me.m_Z0 - Me.m_TotalHeight)
    End Function

    ''' <summary>
    ''' Returns two frames at height Z0 that meet at the pier center along Y, each half of
    ''' TransomLength long. Example: Y0 = 0 and length 6 give segments from -3 to 0 and from 0 to 3.
    ''' Both frames share the pier's name and a depth-by-width section, and both are added to the
    ''' stage group.
    ''' </summary>
    Protected Function GetTransomAsFrames(ByVal inMod As cSapModel) As cSAPFrames
        Dim RetVal As New cSAPFrames
        Dim ZDeckMiddle As Double = Me.m_Z0
        Dim Frame As New cSAPFrame

        With Frame
            .Name = Me.Name
            .Pt1 = New cSAPPoint(Me.m_X0, Me.m_Y0 - Me.TransomLength / 2.0, ZDeckMiddle)
            .Pt2 = New cSAPPoint(Me.m_X0, Me.m_Y0, ZDeckMiddle)
            .StartXs = New cFrameSection(Me.Name & "-XS-Tr", eStandardMatUsage.Pier, Me.TransomDepth, Me.TransomWidth)
            .EndXs = New cFrameSection(Me.Name & "-XS-Tr", eStandardMatUsage.Pier, Me.TransomDepth, Me.TransomWidth)
            .FrameProp = inMod.GetFrameProperty(eStandardMatUsage.Pier, .StartXs, .EndXs)
            .XSAngle = 0.0
            .AddGroup(StageGroup.Name)
        End With
        RetVal.Add(Frame)
        Frame = New cSAPFrame
        With Frame
            .Name = Me.Name
            .Pt1 = New cSAPPoint(Me.m_X0, Me.m_Y0, ZDeckMiddle)
            .Pt2 = New cSAPPoint(Me.m_X0, Me.m_Y0 + Me.TransomLength / 2.0, ZDeckMiddle)
            .StartXs = New cFrameSection(Me.Name & "-XS-Tr", eStandardMatUsage.Pier, Me.TransomDepth, Me.TransomWidth)
            .EndXs = New cFrameSection(Me.Name & "-XS-Tr", eStandardMatUsage.Pier, Me.TransomDepth, Me.TransomWidth)
            .FrameProp = inMod.GetFrameProperty(eStandardMatUsage.Pier, .StartXs, .EndXs)
            .XSAngle = 0.0
            .AddGroup(StageGroup.Name)
        End With
        RetVal.Add(Frame)
        Return RetVal
    End Function

#Region "Sub Property Objects"


    <Browsable(False)>
    Public Overrides Property SubPropertyObjects() As List(Of cSubProperyObject)
        Get
            ' A new list holding one tab is built on every read; the setter ignores assignments,
            ' so callers cannot replace the tabs.
            Return New List(Of cSubProperyObject) From {
                New cTabProperties(Me, "Properties")
            }
        End Get
        Set(value As List(Of cSubProperyObject))
            'Do nothing
        End Set
    End Property

    <TypeConverterAttribute(GetType(cTabProperties.PropertyNameSorter))>
    Private Class cTabProperties
        Inherits cSubProperyObject

#Region "Categorization"
        Protected Const CategoryGeneral As String = "General\3"
        Protected Const CategorySizeAtBottom As String = "Size at Bottom\2"
        Protected Const CategorySizeAtTop As String = "Size at Top\1"
#End Region

        Private _Parent As cBridgePier
        <Browsable(False)>
        Public Property Parent() As cBridgePier
            Get
                Return Me._Parent
            End Get
            Set(value As cBridgePier)
                Me._Parent = value
            End Set
        End Property

        Public Sub New(inObj As cBridgePier, inCap As String)
            Me.Parent = inObj
            Me.Caption = inCap
            Me.UpdateBrowsableProperties()
        End Sub

#Region "General Category Properties"
        <Browsable(True)>
        <[ReadOnly](False)>
        <cCategoryAttribute(CategoryGeneral)>
        <cDisplayNameAttribute("Total Height, H")>
        <cDescriptionAttribute("Total Height of the Pier from Top of Deck.")>
        <EditorAttribute(GetType(cCalculatorEditor), GetType(UITypeEditor))>
        <TypeConverter(GetType(cGlobalConverter))>
        Public Property TotalHeight As Double
            Get
                Return Me.Parent.TotalHeight
            End Get
            Set(value As Double)
                Me.Parent.TotalHeight = value
            End Set
        End Property
        ''' <summary>
        ''' Returning False makes the component model treat the value as never changed from its
        ''' default, so the grid does not mark it as modified and serializers skip it.
        ''' </summary>
        Private Function ShouldSerializeTotalHeight() As Boolean
            Return False
        End Function

        <Browsable(True)>
        <[ReadOnly](False)>
        <cCategoryAttribute(CategoryGeneral)>
        <cDisplayNameAttribute("Distance from Start, X")>
        <cDescriptionAttribute("Distance of Pier center from start of the bridge deck.")>
        <EditorAttribute(GetType(cCalculatorEditor), GetType(UITypeEditor))>
        <TypeConverter(GetType(cGlobalConverter))>
        Public Property X0 As Double
            Get
                Return Me.Parent.X0
            End Get
            Set(value As Double)
                Me.Parent.X0 = value
            End Set
        End Property
#End Region

#Region "Prevent these from showing up"
        Private Function ShouldSerializeX0() As Boolean
            Return False
        End Function
        Private Function ShouldSerializeXSDepthTop() As Boolean
            Return False
        End Function
#End Region

        ''' <summary>
        ''' Inside cTabProperties this shadows the outer display-name attribute, so the display
        ''' names here refer to cTabProperties. The category and description attributes still
        ''' resolve to the outer classes, which refer to cBridgePier.
        ''' </summary>
        Class cDisplayNameAttribute : Inherits cDisplayNameAttributeBase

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
                'Declaration of the sort order of the properties
                SortOrder = New String() {
                    GetPropertyName(Of cTabProperties, Double)(Function(obj As cTabProperties) obj.TotalHeight),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj As cTabProperties) obj.X0)}

            End Sub
        End Class

        ''' <summary>
        ''' Adds nothing of its own and only defers to the base visibility update.
        ''' </summary>
        Friend Overrides Sub UpdateBrowsableProperties()
            MyBase.UpdateBrowsableProperties()
        End Sub

    End Class

#End Region


End Class
