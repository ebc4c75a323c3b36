' Models a bridge pier with a solid rectangular section whose width and depth can change linearly
' from bottom to top. The four sizes sit on top of the base pier's name, height, position and Z
' rotation. Together these drive a rotated and placed 3D display mesh, a bounds update taken from
' the pier's axis line, and one analysis frame element (plus any transom frames). The sizes are
' saved through versioned stream read and write. A nested tab object shows them in a property grid
' by forwarding every property to the owning pier, and nested attribute classes tie text lookups
' back to the owning type.
Option Explicit On
Option Strict On

<System.ComponentModel.TypeConverter(GetType(cPierRectSolid.PropertyNameSorter))> <Global.ZENLELIX.ZenvoTia.cClassIDAttribute("55991e85-f2e9-4ca2-9ddf-bf82433a1347")> _
Public Class cPierRectSolid
    Inherits cBridgePier

    ''' <summary>
    ''' Version written by WriteSelf. ReadSelf accepts only files stamped 1 through this value, so
    ''' raise it whenever the stored layout changes, and add a matching branch in ReadSelf.
    ''' </summary>
    Const s_ClassVersion As Integer = 2
    ''' <summary>
    ''' The four sizes are in the current database length unit. The bottom width and depth are used
    ''' as divisors when meshing, so their ratio to the top sizes sets the taper.
    ''' </summary>
    Protected m_XSWidthBot As Double    'total width along local axis2 - at the bottom part of the pier
    Protected m_XSDepthBot As Double    'total depth along local axis3 - at the bottom part of the pier
    Protected m_XSWidthTop As Double    'total width along local axis2 - at the top part of the pier
    Protected m_XSDepthTop As Double    'total depth along local axis3 - at the top part of the pier

    ''' <summary>
    ''' With False, Initialize is skipped, and the four sizes stay at zero until the caller fills
    ''' them. The base is always built uninitialized here.
    ''' </summary>
    Public Sub New(ByVal DoInitialize As Boolean)
        MyBase.New(False)
        If DoInitialize Then
            Initialize()
        End If
    End Sub

    Public Sub New()
        Me.New(True)
    End Sub

    ''' <summary>
    ''' The base is built without initialization, because InitializeMeFrom copies both the base data
    ''' and the four sizes from value.
    ''' </summary>
    Public Sub New(ByVal value As cPierRectSolid) 'copy constructor
        MyBase.New(False)
        InitializeMeFrom(value)
    End Sub


    ''' <summary>
    ''' Uses the base's parameterless constructor, then overwrites name, height and the sizes and
    ''' forces the rectangular type. ImageName is not set on this path.
    ''' </summary>
    Public Sub New(ByVal inName As String, ByVal inTotalHeight As Double, ByVal inXSWidthBot As Double, ByVal inXSDepthBot As Double, ByVal inXSWidthTop As Double, ByVal inXSDepthTop As Double)
        MyBase.New()
        Name = inName
        m_TotalHeight = inTotalHeight
        m_XSWidthBot = inXSWidthBot
        m_XSDepthBot = inXSDepthBot
        m_XSWidthTop = inXSWidthTop
        m_XSDepthTop = inXSDepthTop
        m_PierType = BridgePierType.eRectSolid
    End Sub

    ''' <summary>
    ''' Base data is copied first. When inValue is another rectangular solid pier, only the four
    ''' sizes are copied. When it is Nothing or a different type, unit-based defaults are applied
    ''' instead, the type is forced to rectangular solid, and the image name is cleared.
    ''' </summary>
    Protected Overrides Sub InitializeMeFrom(ByVal inValue As ZenvoTia.cModelBase)
        MyBase.InitializeMeFrom(inValue)

        Dim DoDefault As Boolean = True

        If Not (inValue Is Nothing) Then
            Dim value As cPierRectSolid = TryCast(inValue, cPierRectSolid)
            If Not (value Is Nothing) Then
                DoDefault = False
                m_XSWidthBot = value.m_XSWidthBot
                m_XSDepthBot = value.m_XSDepthBot
                m_XSWidthTop = value.m_XSWidthTop
                m_XSDepthTop = value.m_XSDepthTop
            End If
        End If

        ' Set on every call, then blanked in the default branch below. Only a copy from another
        ' rectangular solid pier keeps this image name.
        ImageName = "Pier_Solid_Rectangle"

        If DoDefault Then
            InitializeDefaultValues()
            m_PierType = BridgePierType.eRectSolid
            ImageName = ""
        End If

    End Sub

    ''' <summary>
    ''' Chooses a default section of 60 by 84 inches for imperial units or 1.5 by 2.0 metres for
    ''' metric units, scaled into the database unit. For example, Foot gives a factor of 1/12, so
    ''' width 5.0 and depth 7.0. Millimeter gives a factor of 1000, so width 1500 and depth 2000.
    ''' </summary>
    Private Sub InitializeDefaultValues()
        Dim LenFac As Double = 1.0
        Select Case NAUtil.Common.xApp.WorkUnits.DBLengthUnit
            Case NAUtil.Common.eLengthUnitType.Inch, NAUtil.Common.eLengthUnitType.Foot
                ' Inch and Foot share this branch; the base values are in inches, so Foot divides
                ' by 12.
                If NAUtil.Common.xApp.WorkUnits.DBLengthUnit = NAUtil.Common.eLengthUnitType.Foot Then LenFac = (1.0 / 12.0)
                If NAUtil.Common.xApp.WorkUnits.DBLengthUnit = NAUtil.Common.eLengthUnitType.Inch Then LenFac = 1.0
                m_XSWidthBot = 60.0 * LenFac
                m_XSDepthBot = 84.0 * LenFac
                m_XSWidthTop = 60.0 * LenFac
                m_XSDepthTop = 84.0 * LenFac
            Case NAUtil.Common.eLengthUnitType.Meter, NAUtil.Common.eLengthUnitType.Centimeter, NAUtil.Common.eLengthUnitType.Millimeter
                ' The base values are in metres, so Centimeter multiplies by 100 and Millimeter by
                ' 1000.
                If NAUtil.Common.xApp.WorkUnits.DBLengthUnit = NAUtil.Common.eLengthUnitType.Meter Then LenFac = 1.0
                If NAUtil.Common.xApp.WorkUnits.DBLengthUnit = NAUtil.Common.eLengthUnitType.Centimeter Then LenFac = 100.0
                If NAUtil.Common.xApp.WorkUnits.DBLengthUnit = NAUtil.Common.eLengthUnitType.Millimeter Then LenFac = 1000.0
                m_XSWidthBot = (1.5) * LenFac
                m_XSDepthBot = (2.0) * LenFac
                m_XSWidthTop = (1.5) * LenFac
                m_XSDepthTop = (2.0) * LenFac

            ' Any other unit stops only a debug build. A release build continues with the sizes
            ' left unchanged.
            Case Else : Debug.Assert(False)
        End Select
    End Sub

    ''' <summary>
    ''' Returns a separate pier built through the copy constructor.
    ''' </summary>
    Public Overrides Function Clone() As ZenvoTia.cModelBase
        Return New cPierRectSolid(Me)
    End Function

    ''' <summary>
    ''' Plain field accessors with no range check, used by the tab properties. Browsable(False)
    ''' keeps them out of a grid bound straight to the pier, because the tab object shows them
    ''' instead.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> Public Property XSWidthBot As Double
        Get
            Return m_XSWidthBot
        End Get
        Set(ByVal value As Double)
            m_XSWidthBot = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> Public Property XSDepthBot As Double
        Get
            Return m_XSDepthBot
        End Get
        Set(ByVal value As Double)
            m_XSDepthBot = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> Public Property XSWidthTop As Double
        Get
            Return m_XSWidthTop
        End Get
        Set(ByVal value As Double)
            m_XSWidthTop = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> Public Property XSDepthTop As Double
        Get
            Return m_XSDepthTop
        End Get
        Set(ByVal value As Double)
            m_XSDepthTop = value
        End Set
    End Property

    ''' <summary>
    ''' Reads back exactly what WriteSelf wrote, in the same order, then lets the base read its own
    ''' data.
    ''' </summary>
    Protected Overrides Sub ReadSelf(ByVal stream As ZenvoTia.IStreamRead)
        If stream Is Nothing Then Throw New ZenvoTia.cException(ZenvoTia.cException.eType.eArgumentNull_Error)
        With stream
            .ReadStart()
            Dim fileversion As Integer
            .Read("s_ClassVersion", fileversion)
            ' Accepts versions 1 through s_ClassVersion. Anything else stops the read before any
            ' field is touched.
            If fileversion <= 0 OrElse fileversion > s_ClassVersion Then
                Throw New ZenvoTia.cException(ZenvoTia.cException.eType.eFile_Version_Error)
            End If

            ' Version 1 holds only the base class data; version 2 stores the four sizes first.
            If fileversion >= 2 Then
                .Read("XSWidthBot", m_XSWidthBot)
                .Read("XSDepthBot", m_XSDepthBot)
                .Read("XSWidthTop", m_XSWidthTop)
                .Read("XSDepthTop", m_XSDepthTop)
            End If
            ' Versions above s_ClassVersion were already rejected above, so this Else is reached
            ' only if s_ClassVersion is raised without extending this test. A version 1 file
            ' leaves the four sizes at whatever they held before the read.
            If fileversion <= 2 Then
                MyBase.ReadSelf(stream) 'if the fileversion=1, then read self from the file
            Else
                Throw New ZenvoTia.cException(ZenvoTia.cException.eType.eFile_Version_Error)
            End If
            .ReadEnd()
        End With
    End Sub

    ''' <summary>
    ''' Always stamps the current s_ClassVersion, so a file written here is read through the version
    ''' 2 path.
    ''' </summary>
    Protected Overrides Sub WriteSelf(ByVal stream As ZenvoTia.IStreamWrite)
        If stream Is Nothing Then Throw New ZenvoTia.cException(ZenvoTia.cException.eType.eArgumentNull_Error)
        With stream
            ' The order here is type tag, version, the four sizes, then base data. ReadSelf reads
            ' them back in the same order, so the two methods must change together.
            stream.WriteStart(Me.GetType.ToString)
            stream.Write("s_ClassVersion", s_ClassVersion)
            .Write("XSWidthBot", m_XSWidthBot)
            .Write("XSDepthBot", m_XSDepthBot)
            .Write("XSWidthTop", m_XSWidthTop)
            .Write("XSDepthTop", m_XSDepthTop)
            MyBase.WriteSelf(stream)
            .WriteEnd()
        End With
    End Sub

    ''' <summary>
    ''' Builds the outline from the bottom sizes and extrudes it from local Z = 0 to TotalHeight. It
    ''' then colours the mesh, rotates it about Z by m_AngZ degrees and moves it into place. The
    ''' caller's display settings are changed by the next line, and that change remains after
    ''' return.
    ''' </summary>
    Public Overrides Function GetGeometicMesh(ByVal inDS As NAUtil.Gr3D.cDisplaySettings) As NAUtil.Gr3D.cGMEntities
        inDS.MeshPrefs.ParentType = "Pylon"
        Dim outG3D As NAUtil.Gr3D.cGMEntities = New NAUtil.Gr3D.cGMEntities(0)

        'generate the entity cross sections at the sketches, showing scale changes, etc.
        ' and the material region of this piece

        Dim RefPoints() As NAUtil.Gr3D.sPoint3D = GetPointsForXSSection(m_XSDepthBot, m_XSWidthBot)
        ' The extrusion axis runs straight up the local Z axis, from the origin to the total
        ' height, so the section is built at the base.
        Dim XS As New sPolygonXS(RefPoints, New NAUtil.Gr3D.sPoint3D(0, 0, 0), New NAUtil.Gr3D.sPoint3D(0, 0, 0), New NAUtil.Gr3D.sPoint3D(0, 0, m_TotalHeight))
        ' Two stations, at parameter 0 and 1. Scale is 1 at the base, and the top-over-bottom
        ' ratio at the top for depth and for width. For example, a bottom width of 60 and top
        ' width of 48 gives a width scale of 0.8 at the top. A zero bottom size makes the ratio
        ' non-finite.
        Dim ExtParam As New NAUtil.Gr3D.sExtrudeParams(2, New Double() {0.0, 1.0}, New Double() {1.0, m_XSDepthTop / m_XSDepthBot}, New Double() {1.0, m_XSWidthTop / m_XSWidthBot}, True)

        'define the extrusion shape 
        Dim g0 As NAUtil.Gr3D.cGMEntities = XS.GetGlobalMesh(inDS.MeshPrefs, ExtParam)

        ' Colour is taken from the display settings for this pier's object tag.
        outG3D.Add(g0)
        outG3D.AssignColor(xApp.DisplaySettings.GetColorForObjectTag(Me, BriviNor.Core.BridgeObjectDisplayTags.Pier))

        ' Rotation comes before the move so that the pier turns about its own vertical axis.
        ' Moving first would swing it around the global origin.
        outG3D.Transform(NAUtil.Gr3D.sMatrix.RotationZ(xApp.DegToRad(m_AngZ)))
        ' Puts the top at m_Z0 and the base TotalHeight below it. For example, Z0 = 10 and height
        ' 8 spans Z 2 to 10.
        outG3D.Move(m_X0, m_Y0, m_Z0 - m_TotalHeight)

        Return outG3D
    End Function

    ''' <summary>
    ''' Adds only the two ends of the pier's axis line to inB, so the section width and depth do not
    ''' widen the bounds.
    ''' </summary>
    Public Overrides Sub UpdateBounds(ByRef inB As NAUtil.Gr3D.sBounds3D)
        'since Z is when we call this routine, we can assume that it's positive in the 3rd quad
        '               Z
        '               Ä
        '               |
        '               |
        '               |
        '               |--------- Y 
        Dim L As NAUtil.Gr3D.sLine3D = New NAUtil.Gr3D.sLine3D(New NAUtil.Gr3D.sPoint3D(0, 0, 0), New NAUtil.Gr3D.sPoint3D(0, 0, m_TotalHeight))
        ' Turning a vertical line through the origin about Z leaves it unchanged, so the result
        ' depends only on X0, Y0, Z0 and the height. For example, (5, 0, 10) with height 8 adds
        ' (5, 0, 2) and (5, 0, 10).
        L.Transform(NAUtil.Gr3D.sMatrix.RotationZ(xApp.DegToRad(m_AngZ)))
        L.Move(m_X0, m_Y0, m_Z0 - m_TotalHeight)
        L.Pt1.UpdateBounds(inB)
        L.Pt2.UpdateBounds(inB)
    End Sub

    ''' <summary>
    ''' Returns one frame from base to top at (X0, Y0) with tapered sections, followed by transom
    ''' frames when the pier has a transom. m_AngZ is not applied to this frame.
    ''' </summary>
    Public Overrides Function GetFrameObjects(ByVal inOpts As sSAPMeshOptions, ByVal inMod As cSapModel) As cSAPFrames
        Dim outF As cSAPFrames = New cSAPFrames

        'create frame section properties
        Dim LShp As cSAPFrame = New cSAPFrame
        With LShp
            .Name = Name
            ' Pt1 is the base and Pt2 is the top, which is why StartXs takes the bottom sizes and
            ' EndXs takes the top sizes.
            .Pt1 = New cSAPPoint(m_X0, m_Y0, m_Z0 - m_TotalHeight)
            .Pt2 = New cSAPPoint(m_X0, m_Y0, m_Z0)
            ' Depth is passed before width, the same order used for the mesh outline. Both
            ' sections carry the same name, built from the pier name.
            .StartXs = New cFrameSection(Name & "-XS", eStandardMatUsage.Pier, m_XSDepthBot, m_XSWidthBot)
            .EndXs = New cFrameSection(Name & "-XS", eStandardMatUsage.Pier, m_XSDepthTop, m_XSWidthTop)
            ' The frame property comes from the model and is found from the pier material usage
            ' and both end sections.
            .FrameProp = inMod.GetFrameProperty(eStandardMatUsage.Pier, .StartXs, .EndXs)
            ' Fixed at 90 degrees for every pier, whatever its rotation.
            .XSAngle = 90.0
            ' Places the frame in the base's stage group.
            .AddGroup(StageGroup.Name) 'assign a group name for the frame
        End With
        outF.Add(LShp)
        If Me.HasTransom Then outF.AddRange(GetTransomAsFrames(inMod))

        Return outF
    End Function
    ''' <summary>
    ''' Every read builds a new list holding a new tab object bound to this pier. Anything assigned
    ''' through the setter is discarded.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> Public Overrides Property SubPropertyObjects() As List(Of cSubProperyObject)
        Get
            Dim outC As New List(Of cSubProperyObject)
            outC.Add(New cTabProperties(Me, "Properties"))
            Return outC
        End Get
        Set(ByVal value As List(Of cSubProperyObject))

        End Set
    End Property

    ''' <summary>
    '''  Use this special locale class for doing any Global sorting
    ''' </summary>
    Public Shadows Class PropertyNameSorter
        Inherits ZenvoTia.cPropertyNameSorterBase

        ''' <summary>
        ''' An empty sort order, unlike the tab object's sorter, which lists its properties.
        ''' </summary>
        Public Sub New()
            SortOrder = New String() {}
        End Sub

    End Class
    ''' <summary>
    ''' Overridable Class to Make sure the Types connect back to the owning class and GT works
    ''' </summary>
    Public Shadows Class cDescriptionAttribute
        Inherits ZenvoTia.cDescriptionAttributeBase

        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub

        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cPierRectSolid)
            End Get
        End Property

    End Class

    Public Shadows Class cCategoryAttribute
        Inherits ZenvoTia.cCategoryAttributeBase
        Public Sub New(ByVal CategoryData As String)
            MyBase.New(CategoryData)
        End Sub

        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cPierRectSolid)
            End Get
        End Property

        ''' <summary>
        ''' Passes the category text and this type's full name to cI18N.GT, and returns the result.
        ''' </summary>
        Public ReadOnly Property Description() As String
            Get
                Return ZenvoTia.cI18N.GT(Category, MyType.FullName)
            End Get
        End Property
    End Class


    Public Shadows Class cDisplayNameAttribute
        Inherits ZenvoTia.cDisplayNameAttributeBase
        Public Sub New(ByVal DisplayText As String)
            MyBase.New(DisplayText)
        End Sub

        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cPierRectSolid)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Passes the default field name, the show flag and the optional repeat flag straight to the
    ''' base, which defaults to not repeating at table breaks. MyType ties the lookup to this pier
    ''' type.
    ''' </summary>
    Public Shadows Class cUserTableAttribute
        Inherits ZenvoTia.cUserTableAttributeBase
        Public Sub New(ByVal DefaultUserFieldName As String, ByVal ShowField As Boolean, Optional ByVal RepeatFieldAtTableBreaks As Boolean = False)
            MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
        End Sub

        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cPierRectSolid)
            End Get
        End Property

    End Class
    ''' <summary>
    ''' The object shown in the property grid. Every property reads and writes through Parent, so
    ''' grid edits change the pier at once, with no copy to commit.
    ''' </summary>
    <System.ComponentModel.TypeConverter(GetType(cTabProperties.PropertyNameSorter))> _
      Private Class cTabProperties
        Inherits cSubProperyObject

        Protected Const CategoryGeneral As String = "General\3"
        Protected Const CategorySizeAtBottom As String = "Size at Bottom\2"
        Protected Const CategorySizeAtTop As String = "Size at Top\1"
        Private _Parent As cPierRectSolid
        <System.ComponentModel.Browsable(False)> Public Property Parent() As cPierRectSolid
            Get
                Return _Parent
            End Get
            Set(ByVal value As cPierRectSolid)
                _Parent = value
            End Set
        End Property

        ''' <summary>
        ''' Parent must not be Nothing, because every property getter and setter dereferences it.
        ''' </summary>
        Public Sub New(ByVal inObj As cPierRectSolid, ByVal inCap As String)
            Parent = inObj
            Caption = inCap
            UpdateBrowsableProperties()
        End Sub

        'override the Display Color because the Pier box on the deck is of generative type
        <System.ComponentModel.Browsable(False)> <System.ComponentModel.ReadOnly(False)> <cCategory(CategoryGeneral)> <cDisplayName("Color")> <cDescription("Display Color.")> Public Shadows Property DisplayColor() As System.Drawing.Color
            Get
                ' Reads and writes the pier's own colour. Browsable(False) keeps it out of the
                ' grid even though it has a category.
                Return Parent.DisplayColor
            End Get
            Set(ByVal value As System.Drawing.Color)
                Parent.DisplayColor = value
            End Set
        End Property
        ''' <summary>
        ''' Each ShouldSerialize method here returns False, so the component model treats none of
        ''' these values as changed from default.
        ''' </summary>
        Private Function ShouldSerializeDisplayColor() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' ReadOnly(True) only blocks editing in the grid. The setter still writes to the pier when
        ''' it is called from code.
        ''' </summary>
        <System.ComponentModel.Browsable(True)> <System.ComponentModel.ReadOnly(True)> <cCategory(CategoryGeneral)> <cDisplayName("Pier Type")> <cDescription("Section type of the pier.")> <System.ComponentModel.TypeConverter(GetType(cEnumTypeConverter))> _
        Public Shadows Property PierType() As BridgePierType
            Get
                Return Parent.PierType
            End Get
            Set(ByVal value As BridgePierType)
                Parent.PierType = value
            End Set
        End Property
        Private Function ShouldSerializePierType() As Boolean
            Return False
        End Function


        ''' <summary>
        ''' Edits pass through the calculator editor and the global converter before reaching the
        ''' pier's height, which sets both the mesh length and the frame length.
        ''' </summary>
        <System.ComponentModel.Browsable(True)> <System.ComponentModel.ReadOnly(False)> <cCategory(CategoryGeneral)> <cDisplayName("Total Height, H")> <cDescription("Total Height of the Pier from the Top of the Deck.")> <System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))> <System.ComponentModel.TypeConverter(GetType(cGlobalConverter))> _
        Public Shadows Property TotalHeight() As Double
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

        <System.ComponentModel.Browsable(True)> <System.ComponentModel.ReadOnly(False)> <cCategory(CategoryGeneral)> <cDisplayName("Distance from Start, X")> <cDescription("Distance of the Pier center from the start of the bridge deck.")> <System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))> <System.ComponentModel.TypeConverter(GetType(cGlobalConverter))> _
        Public Shadows Property X0() As Double
            Get
                Return Parent.X0
            End Get
            Set(ByVal value As Double)
                Parent.X0 = value
            End Set
        End Property
        Private Function ShouldSerializeX0() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Bottom width, also used as a divisor for the top width ratio in the mesh.
        ''' </summary>
        <System.ComponentModel.Browsable(True)> <System.ComponentModel.ReadOnly(False)> <cCategory(CategorySizeAtBottom)> <cDisplayName("Total Width, B")> <cDescription("Total section width along local axis-2, at the bottom of the Pier (along bridge axis).")> <System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))> <System.ComponentModel.TypeConverter(GetType(cGlobalConverter))> _
        Public Shadows Property XSWidthBot() As Double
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

        ''' <summary>
        ''' Bottom depth, also used as a divisor for the top depth ratio in the mesh.
        ''' </summary>
        <System.ComponentModel.Browsable(True)> <System.ComponentModel.ReadOnly(False)> <cCategory(CategorySizeAtBottom)> <cDisplayName("Total Depth, D")> <cDescription("Total section depth along local axis-3, at the bottom of the pier (normal to bridge axis).")> <System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))> <System.ComponentModel.TypeConverter(GetType(cGlobalConverter))> _
        Public Shadows Property XSDepthBot() As Double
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

        <System.ComponentModel.Browsable(True)> <System.ComponentModel.ReadOnly(False)> <cCategory(CategorySizeAtTop)> <cDisplayName("Total Width, B")> <cDescription("Total section width along local axis-2, at the top of the pier (along bridge axis).")> <System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))> <System.ComponentModel.TypeConverter(GetType(cGlobalConverter))> _
        Public Shadows Property XSWidthTop() As Double
            Get
                Return Parent.XSWidthTop
            End Get
            Set(ByVal value As Double)
                Parent.XSWidthTop = value
            End Set
        End Property
        Private Function ShouldSerializeXSWidthTop() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True)> <System.ComponentModel.ReadOnly(False)> <cCategory(CategorySizeAtTop)> <cDisplayName("Total Depth, D")> <cDescription("Total section depth along local axis-3, at the top of the pier (normal to bridge axis).")> <System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))> <System.ComponentModel.TypeConverter(GetType(cGlobalConverter))> _
        Public Shadows Property XSDepthTop() As Double
            Get
                Return Parent.XSDepthTop
            End Get
            Set(ByVal value As Double)
                Parent.XSDepthTop = value
            End Set
        End Property
        Private Function ShouldSerializeXSDepthTop() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Only defers to the base. Any show or hide rules for these properties would go after this
        ''' call.
        ''' </summary>
        Friend Overrides Sub UpdateBrowsableProperties()
            MyBase.UpdateBrowsableProperties()

        End Sub


        ''' <summary>
        ''' Display names on this tab's properties resolve to this class, which is bound to
        ''' cTabProperties. cCategory and cDescription have no tab-level version, so they resolve to
        ''' the outer classes, which are bound to cPierRectSolid.
        ''' </summary>
        Public Shadows Class cDisplayNameAttribute
            Inherits ZenvoTia.cDisplayNameAttributeBase
            Public Sub New(ByVal DisplayText As String)
                MyBase.New(DisplayText)
            End Sub

            Protected Overrides ReadOnly Property MyType() As System.Type
                Get
                    Return GetType(cTabProperties)
                End Get
            End Property

        End Class
        ''' <summary>
        '''  Use this special locale class for doing any Global sorting
        ''' </summary>
        Public Shadows Class PropertyNameSorter
            Inherits ZenvoTia.cPropertyNameSorterBase

            ''' <summary>
            ''' Property names are taken from lambda expressions, so renaming a property keeps this
            ''' list in step at compile time. A new tab property must be added here to take part in
            ''' the ordering.
            ''' </summary>
            Public Sub New()
                'Group the Tab properties by Category and then by Name for in Category Sort in PropertyGrid
                SortOrder = New String() {GetPropertyName(Of cPierRectSolid.cTabProperties, System.Drawing.Color)(Function(obj) obj.DisplayColor), GetPropertyName(Of cPierRectSolid.cTabProperties, BridgePierType)(Function(obj) obj.PierType), GetPropertyName(Of cPierRectSolid.cTabProperties, Double)(Function(obj) obj.TotalHeight), GetPropertyName(Of cPierRectSolid.cTabProperties, Double)(Function(obj) obj.XSWidthBot), GetPropertyName(Of cPierRectSolid.cTabProperties, Double)(Function(obj) obj.X0), GetPropertyName(Of cPierRectSolid.cTabProperties, Double)(Function(obj) obj.XSDepthBot), GetPropertyName(Of cPierRectSolid.cTabProperties, Double)(Function(obj) obj.XSWidthTop), GetPropertyName(Of cPierRectSolid.cTabProperties, Double)(Function(obj) obj.XSDepthTop)}
            End Sub


        End Class
    End Class
End Class
