' Models a single-leg bridge pylon as a prismatic lower part topped by a tapered upper part,
' adding seven dimension fields to the material, total height, Z angle and origin it inherits from
' cPylon. Constructors and InitializeMeFrom fill those fields, either by copying another
' cPylonSingle or by applying defaults. GetGeometicMesh, GetFrameObjects and UpdateBounds derive
' display geometry, two analysis frames and bounds from the fields, each built at the local
' origin, then rotated by m_AngZ about Z and finally moved to m_X0, m_Y0, m_Z0. The nested
' cTabProperties object reads and writes the parent's properties for the property grid, and
' streaming records a class version before delegating to the base.
Imports System.ComponentModel

Imports ZENLELIX.ZenvoTia.cModelBase
Imports ZENLELIX.ZenvoTia.cModelNamed
Imports ZENLELIX.ZenvoTia.cSAPFrameSection
Imports ZENLELIX.ZenvoTia.cSubProperyObject
Imports ZENLELIX.ZenvoTia.cClassIDAttribute

Imports ZENLELIX.NAUtil.Gr3D
Imports ZENLELIX.NAUtil.Gr3D.sExtrudeParams
Imports ZENLELIX.NAUtil.Gr3D.sPoint3D
Imports ZENLELIX.NAUtil.Gr3D.sLine3D
Imports ZENLELIX.NAUtil.Gr3D.cGMEntities
Imports ZENLELIX.NAUtil.Gr3D.iGeomEntities3D


''' <summary>
''' The class-level TypeConverter uses the nested PropertyNameSorter, whose SortOrder is empty,
''' while the tab object below carries its own ordered sorter.
''' </summary>
<TypeConverter(GetType(cPylonSingle.PropertyNameSorter))> _
<ZenvoTia.cClassIDAttribute("f7d58743-7274-475b-af28-f0be0bc6601a")> _
Public Class cPylonSingle

    Inherits cPylon

    ''' <summary>
    ''' Height from the base to the joint between the two parts; the upper part and its frame run
    ''' from here up to m_TotalHeight.
    ''' </summary>
    Dim m_LowerHeight As Double

    ''' <summary>
    ''' Section of the lower part, used unchanged at both ends, so the lower part has no taper in
    ''' either the mesh or the frames.
    ''' </summary>
    Dim m_XSWidthBot As Double
    Dim m_XSDepthBot As Double

    ''' <summary>
    ''' Section at the bottom of the upper part; it is also the divisor for the taper ratios in
    ''' GetGeometicMesh.
    ''' </summary>
    Dim m_XSUpperWidthBot As Double
    Dim m_XSUpperDepthBot As Double

    ''' <summary>
    ''' Section at the top of the upper part; the mesh scales the bottom section by top/bottom to
    ''' reach it.
    ''' </summary>
    Dim m_XSUpperWidthTop As Double
    Dim m_XSUpperDepthTop As Double

    ''' <summary>
    ''' Written by WriteSelf and checked by ReadSelf, which accepts 1 and throws FileVersion for any
    ''' other value.
    ''' </summary>
    Const s_ClassVersion As Integer = 1

#Region "Constructors"
    ''' <summary>
    ''' Chains to the Boolean constructor with True, so a default-built pylon gets its defaults.
    ''' </summary>
    Public Sub New()
        MyClass.New(True)
    End Sub

    ''' <summary>
    ''' The base is built with False, and the Initialize call here is skipped when DoInitialize is
    ''' False.
    ''' </summary>
    Public Sub New(ByVal DoInitialize As Boolean)
        MyBase.New(False)
        If DoInitialize Then Initialize()
    End Sub

    ''' <summary>
    ''' Copy constructor used by Clone; the copying itself happens in InitializeMeFrom.
    ''' </summary>
    Sub New(ByVal value As cPylonSingle)
        MyBase.New(False)
        Me.InitializeMeFrom(value)
    End Sub

    ''' <summary>
    ''' Assigns name, material and every dimension directly without calling InitializeMeFrom, so
    ''' angle, image name and pylon type keep whatever the base's parameterless constructor leaves.
    ''' </summary>
    Public Sub New(ByVal inName As String, ByVal inMaterial As String, ByVal inTotalHeight As Double, ByVal inLowerHeight As Double, _
                   ByVal inXSWidthBot As Double, ByVal inXSDepthBot As Double, _
                   ByVal inXSUpperWidthBot As Double, ByVal inXSUpperDepthBot As Double, _
                   ByVal inXSUpperWidthTop As Double, ByVal inXSUpperDepthTop As Double)

        Name = inName
        m_Material = inMaterial
        m_TotalHeight = inTotalHeight
        m_LowerHeight = inLowerHeight

        m_XSWidthBot = inXSWidthBot
        m_XSDepthBot = inXSDepthBot

        m_XSUpperWidthBot = inXSUpperWidthBot
        m_XSUpperDepthBot = inXSUpperDepthBot

        m_XSUpperWidthTop = inXSUpperWidthTop
        m_XSUpperDepthTop = inXSUpperDepthTop
    End Sub

    ''' <summary>
    ''' The base copies its own state first; then this class copies its dimensions if inValue is a
    ''' cPylonSingle, and otherwise, whether inValue is Nothing or another model type, falls back to
    ''' defaults. With the defaults, the upper part's width scale in the mesh goes from 1 to 20/1.5
    ''' ≈ 13.33 while its depth scale goes from 1 to 1/2 = 0.5.
    ''' </summary>
    Protected Overrides Sub InitializeMeFrom(ByVal inValue As ZenvoTia.cModelBase)
        MyBase.InitializeMeFrom(inValue)

        Dim initializeToDefault As Boolean = True

        If inValue IsNot Nothing Then
            ' TryCast gives Nothing for any other model type, which leaves initializeToDefault
            ' True.
            Dim inPylon As cPylonSingle = TryCast(inValue, cPylonSingle)
            If inPylon IsNot Nothing Then
                initializeToDefault = False

                m_TotalHeight = inPylon.m_TotalHeight
                m_LowerHeight = inPylon.m_LowerHeight

                m_XSWidthBot = inPylon.m_XSWidthBot
                m_XSDepthBot = inPylon.m_XSDepthBot

                m_XSUpperWidthBot = inPylon.m_XSUpperWidthBot
                m_XSUpperDepthBot = inPylon.m_XSUpperDepthBot

                m_XSUpperWidthTop = inPylon.m_XSUpperWidthTop
                m_XSUpperDepthTop = inPylon.m_XSUpperDepthTop

            End If
        End If

        ' Total height and material are not set here, so they keep what the base assigned.
        If initializeToDefault Then
            ' A lower height of 0 leaves the lower part and its frame with zero length, so the
            ' upper part spans the full height.
            m_LowerHeight = 0

            m_XSWidthBot = 1.5
            m_XSDepthBot = 2

            m_XSUpperWidthBot = 1.5
            m_XSUpperDepthBot = 2

            m_XSUpperWidthTop = 20
            m_XSUpperDepthTop = 1

            ' A 90 degree turn about Z, applied later to the mesh, the bounds and the frames.
            m_AngZ = 90

            ' Image name and pylon type are set only on this default path; a copy keeps what the
            ' base copied.
            ImageName = "Pylon_Single"
            m_PylonType = BridgePylonTypes.SingleLeg
        End If
    End Sub

    ''' <summary>
    ''' Returns an independent object built through the copy constructor.
    ''' </summary>
    Public Overrides Function Clone() As ZenvoTia.cModelBase
        Return New cPylonSingle(Me)
    End Function

    ''' <summary>
    ''' Hidden from the grid for the pylon itself; users edit it through cTabProperties. Setters
    ''' here and below store values unchecked, and a zero XSUpperDepthBot or XSUpperWidthBot yields
    ''' an infinite or NaN taper ratio in GetGeometicMesh.
    ''' </summary>
    <Browsable(False)>
    Public Property LowerHeight() As Double
        Get
            Return m_LowerHeight
        End Get
        Set(ByVal value As Double)
            m_LowerHeight = value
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
    Public Property XSUpperWidthBot() As Double
        Get
            Return m_XSUpperWidthBot
        End Get
        Set(ByVal value As Double)
            m_XSUpperWidthBot = value
        End Set
    End Property

    <Browsable(False)>
    Public Property XSUpperDepthBot() As Double
        Get
            Return m_XSUpperDepthBot
        End Get
        Set(ByVal value As Double)
            m_XSUpperDepthBot = value
        End Set
    End Property

    <Browsable(False)>
    Public Property XSUpperWidthTop() As Double
        Get
            Return m_XSUpperWidthTop
        End Get
        Set(ByVal value As Double)
            m_XSUpperWidthTop = value
        End Set
    End Property

    <Browsable(False)>
    Public Property XSUpperDepthTop() As Double
        Get
            Return m_XSUpperDepthTop
        End Get
        Set(ByVal value As Double)
            m_XSUpperDepthTop = value
        End Set
    End Property

#End Region 'C r e a t e   /   I n i t

#Region "Streaming"
    ''' <summary>
    ''' Must read in the order WriteSelf writes: start marker, version, base data, end marker. A
    ''' Nothing stream throws NullData before anything is read.
    ''' </summary>
    Protected Overrides Sub ReadSelf(ByVal stream As ZenvoTia.IStreamRead)
        If stream Is Nothing Then Throw New ZenvoTia.cException(ZenvoTia.cException.eType.NullData)

        With stream
            .ReadStart()
            Dim ClassVersion As Integer : .Read("s_ClassVersion", ClassVersion)
            ' Rejects zero, negative and future versions before the base data is touched.
            If ClassVersion <= 0 OrElse ClassVersion > 1 Then Throw New ZenvoTia.cException(ZenvoTia.cException.eType.FileVersion)
            Select Case ClassVersion
                Case 1
                    MyBase.ReadSelf(stream)
                Case Else
                    Throw New ZenvoTia.cException(ZenvoTia.cException.eType.FileVersion)
            End Select
           
            .ReadEnd()
        End With

    End Sub

    ''' <summary>
    ''' The write order here is the contract ReadSelf follows; adding fields means writing them at a
    ''' matching place in both methods.
    ''' </summary>
    Protected Overrides Sub WriteSelf(ByVal stream As ZenvoTia.IStreamWrite)
        If stream Is Nothing Then Throw New ZenvoTia.cException(ZenvoTia.cException.eType.NullData)

        ' GetType gives the runtime type, so a derived class writes its own name in the start
        ' marker.
        stream.WriteStart(Me.GetType.ToString)
        stream.Write("s_ClassVersion", s_ClassVersion)
        With stream
            MyBase.WriteSelf(stream)

            .WriteEnd()
        End With
    End Sub

#End Region 'S t r e a m i n g

    ''' <summary>
    ''' Builds the lower prism and the tapered upper part as two meshes in local coordinates,
    ''' colours each as a pylon, merges them, then rotates and moves the whole. It also sets
    ''' MeshPrefs.ParentType on the caller's display settings, and that change persists after the
    ''' call.
    ''' </summary>
    Public Overrides Function GetGeometicMesh(ByVal inDS As NAUtil.Gr3D.cDisplaySettings) As NAUtil.Gr3D.cGMEntities
        Const PylonStr As String = "Pylon"

        inDS.MeshPrefs.ParentType = PylonStr

        Dim GM As New cGMEntities(0)
        Dim GM1 As cGMEntities
        Dim XSPts() As sPoint3D

        ' Depth is passed before width, here and for the upper part.
        XSPts = GetPointsForXSSection(Me.m_XSDepthBot, Me.m_XSWidthBot)
        ' The lower part is placed along the local Z axis from the base to m_LowerHeight.
        Dim XSLow As New sPolygonXS(XSPts, _
                                   New sPoint3D(0, 0, 0), _
                                   New sPoint3D(0, 0, 0), _
                                   New sPoint3D(0, 0, Me.m_LowerHeight))

        GM1 = XSLow.GetGlobalMesh(inDS.MeshPrefs)
        ' Colour comes from the application display settings for this object's pylon tag, not from
        ' inDS.
        GM1.AssignColor(xApp.DisplaySettings.GetColorForObjectTag(Me, BridgeObjectDisplayTags.Pylon))
        GM.Add(GM1)

        XSPts = GetPointsForXSSection(Me.m_XSUpperDepthBot, Me.m_XSUpperWidthBot)
        ' The upper part starts where the lower part ends and runs to m_TotalHeight.
        Dim XSUp As New sPolygonXS(XSPts, _
                                   New sPoint3D(0, 0, Me.m_LowerHeight), _
                                   New sPoint3D(0, 0, Me.m_LowerHeight), _
                                   New sPoint3D(0, 0, Me.m_TotalHeight))

        ' Two stations at 0 and 1 along the extrusion, each with a depth and a width scale: 1 at
        ' the bottom, and top/bottom at the top. For example, a bottom depth of 2 and a top depth
        ' of 1 give a depth scale of 0.5 at the top.
        Dim ext As New NAUtil.Gr3D.sExtrudeParams(2, New Double() {0, 1}, _
                            New Double() {1, Me.m_XSUpperDepthTop / Me.m_XSUpperDepthBot}, _
                            New Double() {1, Me.m_XSUpperWidthTop / Me.m_XSUpperWidthBot}, _
                            True)

        GM1 = XSUp.GetGlobalMesh(inDS.MeshPrefs, ext)
        GM1.AssignColor(xApp.DisplaySettings.GetColorForObjectTag(Me, BridgeObjectDisplayTags.Pylon))
        GM.Add(GM1)

        ' Rotation comes before the move so the pylon turns about its own base; reversing the two
        ' would swing it around the global origin.
        GM.Transform(NAUtil.Gr3D.sMatrix.RotationZ(xApp.DegToRad(Me.m_AngZ)))
        GM.Move(m_X0, m_Y0, m_Z0)

        Return GM
    End Function

    ''' <summary>
    ''' Extends inB with just two points: the ends of a diagonal from (-B/2, 0, 0) to (B/2, 0, H) in
    ''' local coordinates, after the same rotation and move as the mesh. With B = 1.5 and the
    ''' default 90 degree angle, the ±0.75 width ends up along the global Y axis.
    ''' </summary>
    Public Overrides Sub UpdateBounds(ByRef inB As NAUtil.Gr3D.sBounds3D)
        Dim cl As New sLine3D(New sPoint3D(-Me.m_XSWidthBot / 2, 0, 0), New sPoint3D(Me.m_XSWidthBot / 2, 0, Me.m_TotalHeight))

        cl.Transform(NAUtil.Gr3D.sMatrix.RotationZ(xApp.DegToRad(Me.m_AngZ)))
        cl.Move(m_X0, m_Y0, m_Z0)
        ' Each point widens inB, which arrives ByRef, so the caller can pass in bounds already
        ' collected from other objects.
        cl.Pt1.UpdateBounds(inB)
        cl.Pt2.UpdateBounds(inB)
    End Sub

    ''' <summary>
    ''' Returns two frames, lower and upper, each with a section name derived from Name. Both are
    ''' rotated and moved exactly as the mesh is, so the analysis model lines up with the display.
    ''' </summary>
    Public Overrides Function GetFrameObjects() As System.Collections.Generic.List(Of cSAPFrame)
        Dim out As New System.Collections.Generic.List(Of cSAPFrame)
        Dim nFr As cSAPFrame

        nFr = New cSAPFrame
        With nFr
            .Name = Name & "-Lower"
            .XSname = Name & "-XS1"
            .Pt1 = New cSAPPoint(0, 0, 0)
            ' With the default lower height of 0, this point coincides with Pt1.
            .Pt2 = New cSAPPoint(0, 0, m_LowerHeight)

            ' Start and end are built separately but from the same dimensions and the same name,
            ' giving a constant section; depth comes before width.
            .StartXs = GetSAPLineSection(.XSname, Me.m_XSDepthBot, Me.m_XSWidthBot)
            .EndXs = GetSAPLineSection(.XSname, Me.m_XSDepthBot, Me.m_XSWidthBot)
        End With
        out.Add(nFr)

        nFr = New cSAPFrame
        nFr.Name = Name & "-Upper"
        nFr.XSname = Name & "-XS2"
        nFr.Pt1 = New cSAPPoint(0, 0, m_LowerHeight)
        nFr.Pt2 = New cSAPPoint(0, 0, m_TotalHeight)

        ' Unlike the lower frame, the two ends differ, bottom section at Pt1 and top section at
        ' Pt2, which gives a tapered member.
        nFr.StartXs = New cSAPFrameSection(nFr.XSname, Me.m_XSUpperDepthBot, Me.m_XSUpperWidthBot)
        nFr.EndXs = New cSAPFrameSection(nFr.XSname, Me.m_XSUpperDepthTop, Me.m_XSUpperWidthTop)
        out.Add(nFr)

        ' Same rotate-then-move order as GetGeometicMesh.
        For ii As Integer = 0 To out.Count - 1 Step 1
            out(ii).Transform(NAUtil.Gr3D.sMatrix.RotationZ(xApp.DegToRad(Me.m_AngZ)))
            out(ii).Move(m_X0, m_Y0, m_Z0)
        Next

        Return out
    End Function

    ''' <summary>
    ''' Each call returns a new vertical line from the base to total height, moved to the origin. No
    ''' rotation is applied because a line on the local Z axis is unchanged by a turn about Z.
    ''' </summary>
    Public Function GetRightLegCline() As sLine3D
        Dim GML As New sLine3D(0, 0, 0, 0, 0, Me.m_TotalHeight)
        GML.Move(m_X0, m_Y0, m_Z0)

        Return GML
    End Function

    ''' <summary>
    ''' Identical to GetRightLegCline, since a single-leg pylon has just one centreline.
    ''' </summary>
    Public Function GetLeftLegCline() As sLine3D
        Dim GML As New sLine3D(0, 0, 0, 0, 0, Me.m_TotalHeight)
        GML.Move(m_X0, m_Y0, m_Z0)

        Return GML

    End Function

    ''' <summary>
    ''' Same line as both leg centrelines.
    ''' </summary>
    Public Function GetMidCline() As sLine3D
        Dim GML As New sLine3D(0, 0, 0, 0, 0, Me.m_TotalHeight)
        GML.Move(m_X0, m_Y0, m_Z0)

        Return GML

    End Function

#Region "Supporting Classes"
    ''' <summary>
    ''' An empty SortOrder gives this sorter no explicit order to apply.
    ''' </summary>
    Public Class PropertyNameSorter
        Inherits ZenvoTia.cPropertyNameSorterBase
        Public Sub New()
            MyBase.SortOrder = {}
        End Sub
    End Class

    ''' <summary>
    ''' Overrides MyType so the base description attribute is bound to cPylonSingle.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits ZenvoTia.cDescriptionAttributeBase

        Public Sub New(ByVal Description As String)
            MyBase.new(Description)
        End Sub

        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cPylonSingle)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Binds category text to cPylonSingle through MyType.
    ''' </summary>
    Public Class cCategoryAttribute
        Inherits ZenvoTia.cCategoryAttributeBase

        Public Sub New(ByVal CategoryData As String)
            MyBase.New(CategoryData)
        End Sub

        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cPylonSingle)
            End Get
        End Property
        ''' <summary>
        ''' Hides the base Description and passes the category text and this type's full name to
        ''' cI18N.GT.
        ''' </summary>
        Public Overloads ReadOnly Property Description() As String
            Get
                Return ZENLELIX.ZenvoTia.cI18N.GT(MyBase.Category, Me.MyType.FullName)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Binds display names to cPylonSingle through MyType.
    ''' </summary>
    Public Class cDisplayNameAttribute
        Inherits ZenvoTia.cDisplayNameAttributeBase
        Public Sub New(ByVal DisplayText As String)
            MyBase.New(DisplayText)
        End Sub
        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cPylonSingle)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Forwards all three settings to the base; RepeatFieldAtTableBreaks is False unless given.
    ''' </summary>
    Public Class cUserTableAttribute
        Inherits ZenvoTia.cUserTableAttributeBase
        Public Sub New(ByVal DefaultUserFieldName As String, ByVal ShowField As Boolean, Optional ByVal RepeatFieldAtTableBreaks As Boolean = False)
            MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
        End Sub
        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cPylonSingle)
            End Get
        End Property
    End Class
#End Region

#Region "Property Page Object"
    ''' <summary>
    ''' Property-grid adapter: every property reads and writes straight through Parent, so an edit
    ''' changes the pylon at once. Parent must be set, as the constructor does, or every getter
    ''' fails.
    ''' </summary>
    <TypeConverter(GetType(cPylonSingle.cTabProperties.PropertyNameSorter))>
    Private Class cTabProperties
        Inherits cSubProperyObject

        ''' <summary>
        ''' Each browsable property below is grouped under one of these three category strings.
        ''' </summary>
        Protected Const CategoryGeneral As String = "General\3"
        Protected Const CategoryLowerPart As String = "Lower Part, X1\2"
        Protected Const CategoryUpperPart As String = "Upper Part, X2\1"

        Private _Parent As cPylonSingle

        <Browsable(False)>
        Public Property Parent() As cPylonSingle
            Get
                Return _Parent
            End Get
            Set(ByVal value As cPylonSingle)
                _Parent = value
            End Set
        End Property

        ''' <summary>
        ''' Parent is assigned before UpdateBrowsableProperties runs, so that step can already see
        ''' the pylon.
        ''' </summary>
        Public Sub New(ByVal inObj As cPylonSingle, ByVal inCap As String)
            Parent = inObj
            Caption = inCap
            UpdateBrowsableProperties()
        End Sub

        ''' <summary>
        ''' Marked ReadOnly, so the grid shows the type but offers no edit, although the setter
        ''' exists.
        ''' </summary>
        <Browsable(True)>
        <[ReadOnly](True)>
        <ZenvoTia.cModelNamed.cCategoryAttribute(CategoryGeneral)>
        <cDisplayNameAttribute("Pylon Type")>
        <ZenvoTia.cModelNamed.cDescriptionAttribute("Type of pylon.")>
        <TypeConverter(GetType(cEnumTypeConverter))>
        Public Property PylonType() As BridgePylonTypes
            Get
                Return Parent.PylonType
            End Get
            Set(ByVal value As BridgePylonTypes)
                Parent.PylonType = value
            End Set
        End Property
        ''' <summary>
        ''' Returning False here and in the other ShouldSerialize methods tells the grid that no
        ''' value differs from its default, so none is shown in bold.
        ''' </summary>
        Private Function ShouldSerializePylonType() As Boolean
            Return False
        End Function

        <Browsable(True)>
        <[ReadOnly](False)>
        <ZenvoTia.cModelNamed.cCategoryAttribute(CategoryGeneral)>
        <cDisplayNameAttribute("Material Type")>
        <ZenvoTia.cModelNamed.cDescriptionAttribute("Material Type to be used for this Pier.")>
        Public Property Material() As String
            Get
                Return Parent.Material
            End Get
            Set(ByVal value As String)
                Parent.Material = value
            End Set
        End Property
        Private Function ShouldSerializeMaterial() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Total height, like the dimensions below, uses the calculator editor and the global
        ''' converter for input and display.
        ''' </summary>
        <Browsable(True)>
        <[ReadOnly](False)>
        <ZenvoTia.cModelNamed.cCategoryAttribute(CategoryGeneral)>
        <cDisplayNameAttribute("Total Height, H")>
        <ZenvoTia.cModelNamed.cDescriptionAttribute("Total height of pylon from top of foundations.")>
        <Editor(GetType(ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(ZenvoTia.cGlobalConverter))>
        Public Property TotalHeight() As Double
            Get
                Return Parent.TotalHeight
            End Get
            Set(ByVal value As Double)
                Parent.TotalHeight = value
            End Set
        End Property
        Private Function ShouldSerializeTotalHeight() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Edits the joint height; the upper part's length becomes TotalHeight minus this value.
        ''' </summary>
        <Browsable(True)>
        <[ReadOnly](False)>
        <ZenvoTia.cModelNamed.cCategoryAttribute(CategoryLowerPart)>
        <cDisplayNameAttribute("Lower Height, H1")>
        <ZenvoTia.cModelNamed.cDescriptionAttribute("Height of lower part of the pier, from top of foundations.")>
        <Editor(GetType(ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(ZenvoTia.cGlobalConverter))>
        Public Property LowerHeight() As Double
            Get
                Return Parent.LowerHeight
            End Get
            Set(ByVal value As Double)
                Parent.LowerHeight = value
            End Set
        End Property
        Private Function ShouldSerializeLowerHeight() As Boolean
            Return False
        End Function

        <Browsable(True)>
        <[ReadOnly](False)>
        <ZenvoTia.cModelNamed.cCategoryAttribute(CategoryLowerPart)>
        <cDisplayNameAttribute("Section Width, B")>
        <ZenvoTia.cModelNamed.cDescriptionAttribute("Total section width along local axis-2, at the bottom of the pier (along bridge axis).")>
        <Editor(GetType(ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(ZenvoTia.cGlobalConverter))>
        Public Property XSWidthBot() As Double
            Get
                Return Parent.XSWidthBot
            End Get
            Set(ByVal value As Double)
                Parent.XSWidthBot = value
            End Set
        End Property
        Private Function ShouldSerializeXSWidthBot() As Boolean
            Return False
        End Function

        <Browsable(True)>
        <[ReadOnly](False)>
        <ZenvoTia.cModelNamed.cCategoryAttribute(CategoryLowerPart)>
        <cDisplayNameAttribute("Section Depth, D")>
        <ZenvoTia.cModelNamed.cDescriptionAttribute("Total section depth along local axis-3, at the bottom of the pier (normal to bridge axis).")>
        <Editor(GetType(ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(ZenvoTia.cGlobalConverter))>
        Public Property XSDepthBot() As Double
            Get
                Return Parent.XSDepthBot
            End Get
            Set(ByVal value As Double)
                Parent.XSDepthBot = value
            End Set
        End Property
        Private Function ShouldSerializeXSDepthBot() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Upper-part properties feed both the tapered frame ends and the mesh scale ratios.
        ''' </summary>
        <Browsable(True)>
        <[ReadOnly](False)>
        <ZenvoTia.cModelNamed.cCategoryAttribute(CategoryUpperPart)>
        <cDisplayNameAttribute("Bottom Section Width, B1")>
        <ZenvoTia.cModelNamed.cDescriptionAttribute("Total section width along local axis-2, at the bottom of the leg (along bridge axis).")>
        <Editor(GetType(ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(ZenvoTia.cGlobalConverter))>
        Public Property XSUpperWidthBot() As Double
            Get
                Return Parent.XSUpperWidthBot
            End Get
            Set(ByVal value As Double)
                Parent.XSUpperWidthBot = value
            End Set
        End Property
        Private Function ShouldSerializeXSUpperWidthBot() As Boolean
            Return False
        End Function

        <Browsable(True)>
        <[ReadOnly](False)>
        <ZenvoTia.cModelNamed.cCategoryAttribute(CategoryUpperPart)>
        <cDisplayNameAttribute("Bottom Section Depth, D1")>
        <ZenvoTia.cModelNamed.cDescriptionAttribute("Total section depth along local axis-3, at the bottom of the leg (normal to bridge axis).")>
        <Editor(GetType(ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(ZenvoTia.cGlobalConverter))>
        Public Property XSUpperDepthBot() As Double
            Get
                Return Parent.XSUpperDepthBot
            End Get
            Set(ByVal value As Double)
                Parent.XSUpperDepthBot = value
            End Set
        End Property
        Private Function ShouldSerializeXSUpperDepthBot() As Boolean
            Return False
        End Function

        <Browsable(True)>
        <[ReadOnly](False)>
        <ZenvoTia.cModelNamed.cCategoryAttribute(CategoryUpperPart)>
        <cDisplayNameAttribute("Top Section Width, B2")>
        <ZenvoTia.cModelNamed.cDescriptionAttribute("Total section width along local axis-2, at the top of the leg (along bridge axis).")>
        <Editor(GetType(ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(ZenvoTia.cGlobalConverter))>
        Public Property XSUpperWidthTop() As Double
            Get
                Return Parent.XSUpperWidthTop
            End Get
            Set(ByVal value As Double)
                Parent.XSUpperWidthTop = value
            End Set
        End Property
        Private Function ShouldSerializeXSUpperWidthTop() As Boolean
            Return False
        End Function

        <Browsable(True)>
        <[ReadOnly](False)>
        <ZenvoTia.cModelNamed.cCategoryAttribute(CategoryUpperPart)>
        <cDisplayNameAttribute("Top Section Depth, D2")>
        <ZenvoTia.cModelNamed.cDescriptionAttribute("Total section depth along local axis-3, at the top of the leg normal to bridge axis).")>
        <Editor(GetType(ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(ZenvoTia.cGlobalConverter))>
        Public Property XSUpperDepthTop() As Double
            Get
                Return Parent.XSUpperDepthTop
            End Get
            Set(ByVal value As Double)
                Parent.XSUpperDepthTop = value
            End Set
        End Property
        Private Function ShouldSerializeXSUpperDepthTop() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Adds nothing to the base behaviour.
        ''' </summary>
        Friend Overrides Sub UpdateBrowsableProperties()
            MyBase.UpdateBrowsableProperties()
        End Sub

        ''' <summary>
        ''' Inside cTabProperties this nested attribute hides the outer cDisplayNameAttribute and
        ''' binds display names to cTabProperties, while category and description come from
        ''' cModelNamed.
        ''' </summary>
        Public Class cDisplayNameAttribute
            Inherits ZenvoTia.cDisplayNameAttributeBase
            Public Sub New(ByVal DisplayText As String)
                MyBase.New(DisplayText)
            End Sub
            Protected Overrides ReadOnly Property MyType() As System.Type
                Get
                    Return GetType(cPylonSingle.cTabProperties)
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Property names are taken from lambdas, so a renamed property stays in the order list.
        ''' The order runs from general items through the lower part to the upper part.
        ''' </summary>
        Public Class PropertyNameSorter
            Inherits ZenvoTia.cPropertyNameSorterBase
            Public Sub New()
                SortOrder = New String() {MyBase.GetPropertyName(Of cTabProperties, BridgePylonTypes)(Function(obj) obj.PylonType), _
                                          MyBase.GetPropertyName(Of cTabProperties, String)(Function(obj) obj.Material), _
                                          MyBase.GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.TotalHeight), _
                                          MyBase.GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.LowerHeight), _
                                          MyBase.GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.XSWidthBot), _
                                          MyBase.GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.XSDepthBot), _
                                          MyBase.GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.XSUpperWidthBot), _
                                          MyBase.GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.XSUpperDepthBot), _
                                          MyBase.GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.XSUpperWidthTop), _
                                          MyBase.GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.XSUpperDepthTop)}
            End Sub
        End Class
    End Class
#End Region 'S u b P r o p e r t y O b j e c t

    ''' <summary>
    ''' Each read builds a new list holding a new cTabProperties for this pylon, and the setter
    ''' discards any value assigned.
    ''' </summary>
    <Browsable(False)>
    Public Overrides Property SubPropertyObjects() As System.Collections.Generic.List(Of cSubProperyObject)
        Get
            Dim out As New System.Collections.Generic.List(Of cSubProperyObject)
            out.Add(New cTabProperties(Me, "Properties"))

            Return out
        End Get
        Set(ByVal value As System.Collections.Generic.List(Of cSubProperyObject))
        End Set
    End Property
End Class
