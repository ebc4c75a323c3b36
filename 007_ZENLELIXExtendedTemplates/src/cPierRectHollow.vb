' Models a bridge pier whose shape is a rectangle swept vertically, with separate bottom and top
' width, depth and wall-thickness values. The dimensions live in private fields, are copied by
' InitializeMeFrom (or defaulted there), and are edited through the nested cTabProperties wrapper,
' which forwards every grid property to its parent pier. GetGeometicMesh builds the 3D body from
' the bottom outline and tapers it toward the top dimensions, then rotates and places it. ReadSelf
' and WriteSelf frame the base class data with a class version number and must stay in the same
' order.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Gr3D
Imports ZENLELIX.NAUtil

''' <summary>
''' The class ID attribute ties this type to a fixed GUID, and the type converter attribute routes
''' property ordering through the nested PropertyNameSorter.
''' </summary>
<cClassID("77e8087f-66c0-4d6b-8f89-4a7f3c14365f")> _
<TypeConverter(GetType(cPierRectHollow.PropertyNameSorter))> _
Public Class cPierRectHollow
    Inherits cBridgePier

    ''' <summary>
    ''' ReadSelf accepts only stored versions from 1 up to this value, so raising it needs a
    ''' matching branch there.
    ''' </summary>
    Private Const s_ClassVersion As Integer = 1

#Region "constructors"
    ''' <summary>
    ''' The parameterless form always runs Initialize, so a new pier starts with the scaled default
    ''' dimensions.
    ''' </summary>
    Public Sub New()
        Me.New(True)
    End Sub
    ''' <summary>
    ''' The base is built with False, and Initialize runs only when DoInitialize is set; with False
    ''' the dimension fields stay at zero until a caller fills them.
    ''' </summary>
    Public Sub New(ByVal DoInitialize As Boolean)
        MyBase.New(False)
        If DoInitialize Then
            Initialize()
        End If
    End Sub

    ''' <summary>
    ''' Copy constructor: InitializeMeFrom copies the base state first and then the six dimension
    ''' fields from value.
    ''' </summary>
    Public Sub New(ByVal value As cPierRectHollow)
        MyBase.New(False)
        InitializeMeFrom(value)
    End Sub

    ''' <summary>
    ''' This overload calls the base's parameterless constructor implicitly and does not assign
    ''' either thickness field, because thickness is not among its parameters.
    ''' </summary>
    Public Sub New( _
        ByVal inName As String, _
        ByVal inMat As String, _
        ByVal inTotalHeight As Double, _
        ByVal inXSWidthBot As Double, _
        ByVal inXSDepthBot As Double, _
        ByVal inXSWidthTop As Double, _
        ByVal inXSDepthTop As Double)
        Name = inName

        m_Material = inMat
        m_TotalHeight = inTotalHeight
        m_XSWidthBot = inXSWidthBot
        m_XSDepthBot = inXSDepthBot
        m_XSWidthTop = inXSWidthTop
        m_XSDepthTop = inXSDepthTop

        ' Tags the instance as a rectangular hollow pier, the same value the default branch of
        ' InitializeMeFrom sets.
        m_PierType = BridgePierType.RectHollow
    End Sub


    ''' <summary>
    ''' The base copies its own state first; then a cPierRectHollow source supplies all six
    ''' dimensions, while Nothing or any other type falls through to the defaults. The copy branch
    ''' leaves the pier type as the base left it.
    ''' </summary>
    Protected Overrides Sub InitializeMeFrom(ByVal inValue As cModelBase)

        MyBase.InitializeMeFrom(inValue)
        ' Stays True unless the source turns out to be a cPierRectHollow, so a source of a
        ' different type still gets sensible dimensions.
        Dim doInit As Boolean = True
        If Not inValue Is Nothing Then
            Dim inPM As cPierRectHollow = TryCast(inValue, cPierRectHollow)
            If Not inPM Is Nothing Then
                doInit = False
                Me.m_ThicknessBot = inPM.m_ThicknessBot
                Me.m_XSWidthBot = inPM.m_XSWidthBot
                Me.m_XSDepthBot = inPM.m_XSDepthBot
                Me.m_ThicknessTop = inPM.m_ThicknessTop
                Me.m_XSWidthTop = inPM.m_XSWidthTop
                Me.m_XSDepthTop = inPM.m_XSDepthTop
            End If
        End If
        If doInit Then
            m_PierType = BridgePierType.RectHollow
            ' Defaults are scaled by xApp.ApproxLFactor; with a factor of 2 this gives walls of
            ' 0.8, a width of 3 and a depth of 4, the same at bottom and top.
            m_ThicknessBot = 0.4 * xApp.ApproxLFactor
            m_XSWidthBot = 1.5 * xApp.ApproxLFactor
            m_XSDepthBot = 2 * xApp.ApproxLFactor
            m_ThicknessTop = 0.4 * xApp.ApproxLFactor
            m_XSWidthTop = 1.5 * xApp.ApproxLFactor
            m_XSDepthTop = 2 * xApp.ApproxLFactor
        End If
    End Sub

    ''' <summary>
    ''' Uses the copy constructor so the clone is a cPierRectHollow carrying both the base data and
    ''' the dimensions.
    ''' </summary>
    Public Overrides Function Clone() As cModelBase
        Return New cPierRectHollow(Me)
    End Function
#End Region

    ''' <summary>
    ''' Wall thickness at the bottom. Like the other dimension properties it is hidden from the grid
    ''' and edited through cTabProperties. The setter accepts any value without checking it.
    ''' </summary>
    Dim m_ThicknessBot As Double
    <Browsable(False)> _
    Public Property ThicknessBot() As Double
        Get
            Return m_ThicknessBot
        End Get
        Set(ByVal value As Double)
            m_ThicknessBot = value
        End Set
    End Property

    ''' <summary>
    ''' Bottom width; GetGeometicMesh divides the top width by it, so a zero gives an infinite or
    ''' NaN scale rather than an exception.
    ''' </summary>
    Dim m_XSWidthBot As Double
    <Browsable(False)> _
    Public Property XSWidthBot() As Double
        Get
            Return m_XSWidthBot
        End Get
        Set(ByVal value As Double)
            m_XSWidthBot = value
        End Set
    End Property
    ''' <summary>
    ''' Bottom depth; also a divisor in GetGeometicMesh, with the same zero behaviour as the width.
    ''' </summary>
    Dim m_XSDepthBot As Double
    <Browsable(False)> _
    Public Property XSDepthBot() As Double
        Get
            Return m_XSDepthBot
        End Get
        Set(ByVal value As Double)
            m_XSDepthBot = value
        End Set
    End Property

    ''' <summary>
    ''' Wall thickness at the top, defaulted to the same value as the bottom.
    ''' </summary>
    Dim m_ThicknessTop As Double
    <Browsable(False)> _
    Public Property ThicknessTop() As Double
        Get
            Return m_ThicknessTop
        End Get
        Set(ByVal value As Double)
            m_ThicknessTop = value
        End Set
    End Property

    ''' <summary>
    ''' Top width; GetGeometicMesh uses it only as a ratio against XSWidthBot.
    ''' </summary>
    Dim m_XSWidthTop As Double
    <Browsable(False)> _
    Public Property XSWidthTop() As Double
        Get
            Return m_XSWidthTop
        End Get
        Set(ByVal value As Double)
            m_XSWidthTop = value
        End Set
    End Property
    ''' <summary>
    ''' Top depth; GetGeometicMesh uses it only as a ratio against XSDepthBot.
    ''' </summary>
    Dim m_XSDepthTop As Double
    <Browsable(False)> _
    Public Property XSDepthTop() As Double
        Get
            Return m_XSDepthTop
        End Get
        Set(ByVal value As Double)
            m_XSDepthTop = value
        End Set
    End Property


    ''' <summary>
    ''' Reads the frame WriteSelf produces: start marker, version, base data, end marker. A Nothing
    ''' stream is rejected, and so is any stored version outside 1 to s_ClassVersion.
    ''' </summary>
    Protected Overrides Sub ReadSelf(ByVal stream As IStreamRead)
        If stream Is Nothing Then Throw New cException(cException.eType.ArgumentException)
        With stream
            .ReadStart()
            Dim version As Integer
            .Read("s_ClassVersion", version)
            If version <= 0 OrElse version > s_ClassVersion Then
                Throw New cException(cException.eType.VersionException)
            End If

            ' Version 1 carries only base data; each later version would need its own branch here,
            ' kept in step with the range check above.
            If version <= 1 Then
                MyBase.ReadSelf(stream)
            Else
                Throw New cException(cException.eType.VersionException)
            End If

            .ReadEnd()
        End With
    End Sub

    ''' <summary>
    ''' Write order must mirror ReadSelf: start tag, version, base data, end tag.
    ''' </summary>
    Protected Overrides Sub WriteSelf(ByVal stream As IStreamWrite)
        If stream Is Nothing Then Throw New cException(cException.eType.ArgumentException)
        ' The tag is the runtime type name, so a derived class writes its own name here.
        stream.WriteStart(Me.GetType.ToString())
        stream.Write("s_ClassVersion", s_ClassVersion)
        With stream
            MyBase.WriteSelf(stream)
            .WriteEnd()
        End With
    End Sub

    ''' <summary>
    ''' Overwrites ParentType on the caller's mesh preferences before meshing. The bottom outline is
    ''' swept from the origin up to TotalHeight and scaled toward the top dimensions. The result is
    ''' coloured, rotated about Z by m_AngZ degrees and only then moved to X0, Y0, Z0, so the
    ''' rotation turns the pier about its own base.
    ''' </summary>
    Public Overrides Function GetGeometicMesh(ByVal inDS As Gr3D.cDisplaySettings) As Gr3D.cGMEntities
        inDS.MeshPrefs.ParentType = "Pylon"
        Dim ret As New cGMEntities(0)
        Dim XSPts() As sPoint3D = GetPointsForXSSection(m_XSDepthBot, m_XSWidthBot)
        Dim xset As New sPolygonXS(XSPts, _
                                   New sPoint3D, _
                                   New sPoint3D, _
                                   New sPoint3D(0, 0, m_TotalHeight))
        ' The arrays pair sweep positions 0 and 1 with scale 1 and the top/bottom ratio. For
        ' example, a bottom depth of 2 and a top depth of 1 give a depth ratio of 0.5, and a width
        ' of 1.5 at both ends gives 1.
        Dim extr As New sExtrudeParams(2, _
                                       New Double() {0, 1}, _
                                       New Double() {1.0#, m_XSDepthTop / m_XSDepthBot}, _
                                       New Double() {1.0#, m_XSWidthTop / m_XSWidthBot}, _
                                       True)
        Dim GM As cGMEntities = xset.GetGlobalMesh(inDS.MeshPrefs, extr)
        ret.Add(GM)
        ret.AssignColor(xApp.DisplaySettings.GetColorForObjectTag(Me, BridgeObjectDisplayTags.Pier))
        ' The angle is converted to radians before building the Z rotation; moving first would
        ' swing the pier around the global origin instead.
        ret.Transform(sMatrix.RotationZ(xApp.DegToRad(m_AngZ)))

        ret.Move(m_X0, m_Y0, m_Z0)

        Return ret
    End Function

    ''' <summary>
    ''' Each read returns a new list holding one new cTabProperties bound to this pier, so grid
    ''' edits write straight into the fields. Assignments are ignored.
    ''' </summary>
    <Browsable(False)> _
    Public Overrides Property SubPropertyObjects() As System.Collections.Generic.List(Of cSubProperyObject)
        Get
            Return New List(Of cSubProperyObject)(New cSubProperyObject() {New cTabProperties(Me, "Properties")})
        End Get
        Set(ByVal value As System.Collections.Generic.List(Of cSubProperyObject))

        End Set
    End Property

    ''' <summary>
    ''' Supplies an empty sort order; the order of the editable properties comes from
    ''' cTabProperties.PropertyNameSorter.
    ''' </summary>
    Public Class PropertyNameSorter
        Inherits cPropertyNameSorterBase
        Public Sub New()
            SortOrder = New String() {}
        End Sub
    End Class

    ''' <summary>
    ''' These attribute subclasses each override MyType to return cPierRectHollow, so their bases
    ''' receive this type as context.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase

        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub

        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cPierRectHollow)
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
                Return GetType(cPierRectHollow)
            End Get
        End Property

        Public ReadOnly Property Description() As String
            Get
                ' Passes the category text and this type's full name to cI18N.GT and returns
                ' whatever it produces.
                Return cI18N.GT(Category, MyType.FullName)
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
                Return GetType(cPierRectHollow)
            End Get
        End Property
    End Class
    ''' <summary>
    ''' creates a user table
    ''' </summary>
    Public Class cUserTableAttribute
        Inherits cUserTableAttributeBase

        ''' <summary>
        ''' create a userTable
        ''' </summary>
        ''' <param name="DefaultUserFieldName">The default name of the user field</param>
        ''' <param name="ShowField">defines if the field is shown in the init dialog</param>
        ''' <param name="RepeatFieldAtTableBreaks">defines, if in reports this field will repeated every time if the table is getting parted over several pages</param>
        Public Sub New(ByVal DefaultUserFieldName As String, ByVal ShowField As Boolean, Optional ByVal RepeatFieldAtTableBreaks As Boolean = False)
            ' Forwards all three arguments unchanged; MyType below supplies the owning type.
            MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
        End Sub

        Protected Overrides ReadOnly Property MyType() As Type
            Get
                Return GetType(cPierRectHollow)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Grid-facing wrapper that holds no values of its own. Every property reads and writes Parent,
    ''' so Parent must be set before any property is touched. By the .NET designer convention, the
    ''' ShouldSerialize methods returning False mark each value as not differing from a default, so
    ''' none is shown in bold.
    ''' </summary>
    <TypeConverter(GetType(cTabProperties.PropertyNameSorter))> _
    Private Class cTabProperties
        Inherits cSubProperyObject

        ''' <summary>
        ''' The three category keys used by the properties below; bottom and top sizes each get
        ''' their own group.
        ''' </summary>
        Protected Const CategoryGeneral As String = "General\3"
        Protected Const CategorySizeAtBottom As String = "Size at Bottom\2"
        Protected Const CategorySizeAtTop As String = "Size at Top\1"

        Private _Parent As cPierRectHollow
        <Browsable(False)> _
        Public Property Parent() As cPierRectHollow
            Get
                Return _Parent
            End Get
            Set(ByVal value As cPierRectHollow)
                _Parent = value
            End Set
        End Property

        ''' <summary>
        ''' Parent is assigned before UpdateBrowsableProperties runs, because every getter
        ''' dereferences it and a Nothing parent would throw.
        ''' </summary>
        Public Sub New(ByVal inObj As cPierRectHollow, ByVal inCap As String)
            Me.Parent = inObj
            Me.Caption = inCap
            UpdateBrowsableProperties()
        End Sub

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        <Browsable(True), _
        [ReadOnly](True), _
        cCategory(CategoryGeneral), _
        cDisplayName("Pier Type"), _
        cDescription("Secton type of the pier."), _
        TypeConverter(GetType(cEnumTypeConverter))> _
        Public Property PierType() As BridgePierType
            Get
                ' Shown read-only in the grid through ReadOnly(True), although the setter still
                ' forwards to the parent.
                Return Parent.PierType
            End Get
            Set(ByVal value As BridgePierType)
                Parent.PierType = value
            End Set
        End Property
        Private Function ShouldSerializePierType() As Boolean
            Return False
        End Function

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        <Browsable(True), _
        [ReadOnly](False), _
        cCategory(CategoryGeneral), _
        cDisplayName("Material"), _
        cDescription("Material.")> _
        Public Property Material() As String
            Get
                ' Material is a free string; nothing here checks it.
                Return Parent.Material
            End Get
            Set(ByVal value As String)
                Parent.Material = value
            End Set
        End Property
        Private Function ShouldSerializeMaterial() As Boolean
            Return False
        End Function

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        <Browsable(True), _
       [ReadOnly](False), _
       cCategory(CategoryGeneral), _
       cDisplayName("Total Height, H"), _
       cDescription("Total Height of the Pier from Top of Deck."), _
       Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
       TypeConverter(GetType(cGlobalConverter)), _
       cUnit(cDisplayUnit.eType.Length)> _
        Public Property TotalHeight() As Double
            Get
                ' TotalHeight sets the length of the vertical sweep in GetGeometicMesh.
                Return Parent.TotalHeight
            End Get
            Set(ByVal value As Double)
                Parent.TotalHeight = value
            End Set
        End Property
        Private Function ShouldSerializeTotalHeight() As Boolean
            Return False
        End Function

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        <Browsable(True), _
        [ReadOnly](False), _
        cCategory(CategorySizeAtBottom), _
        cDisplayName("Thickness, t"), _
        cDescription("Thickness of the pier."), _
        Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        TypeConverter(GetType(cGlobalConverter)), _
        cUnit(cDisplayUnit.eType.Length)> _
        Public Property ThicknessBot() As Double
            Get
                ' Shares the display name with ThicknessTop and is told apart only by its
                ' category.
                Return Parent.ThicknessBot
            End Get
            Set(ByVal value As Double)
                Parent.ThicknessBot = value
            End Set
        End Property
        Private Function ShouldSerializeThicknessBot() As Boolean
            Return False
        End Function

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        <Browsable(True), _
        [ReadOnly](False), _
        cCategory(CategoryGeneral), _
        cDisplayName("Distance from Start, X"), _
        cDescription("Distance of Pier center from start of the bridge deck."), _
        Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        TypeConverter(GetType(cGlobalConverter))> _
        Public Property X0() As Double
            Get
                ' X0 is the X translation applied last in GetGeometicMesh.
                Return Parent.X0
            End Get
            Set(ByVal value As Double)
                Parent.X0 = value
            End Set
        End Property
        Private Function ShouldSerializeX0() As Boolean
            Return False
        End Function

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        <Browsable(True), _
        [ReadOnly](False), _
        cCategory(CategorySizeAtBottom), _
        cDisplayName("Total Width, B"), _
        cDescription("Total section width along local axis-2, at the bottom of the pier (along bridge axis)."), _
        Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        TypeConverter(GetType(cGlobalConverter)), _
        cUnit(cDisplayUnit.eType.Length)> _
        Public Property XSWidthBot() As Double
            Get
                ' Edits the divisor of the width ratio, so a zero here makes the mesh scale
                ' non-finite.
                Return Parent.XSWidthBot
            End Get
            Set(ByVal value As Double)
                Parent.XSWidthBot = value
            End Set
        End Property
        Private Function ShouldSerializeXSWidthBot() As Boolean
            Return False
        End Function

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        <Browsable(True), _
        [ReadOnly](False), _
        cCategory(CategorySizeAtTop), _
        cDisplayName("Thickness, t"), _
        cDescription("Thickness of the pier."), _
        Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        TypeConverter(GetType(cGlobalConverter)), _
        cUnit(cDisplayUnit.eType.Length)> _
        Public Property ThicknessTop() As Double
            Get
                ' Grouped under the top category; the shared display name is told apart by its
                ' group.
                Return Parent.ThicknessTop
            End Get
            Set(ByVal value As Double)
                Parent.ThicknessTop = value
            End Set
        End Property
        Private Function ShouldSerializeThicknessTop() As Boolean
            Return False
        End Function

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        <Browsable(True), _
        [ReadOnly](False), _
        cCategory(CategorySizeAtBottom), _
        cDisplayName("Total Depth, D"), _
        cDescription("Total section depth along local axis-3, at the bottom of the pier (normal to bridge axis)."), _
        Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        TypeConverter(GetType(cGlobalConverter)), _
        cUnit(cDisplayUnit.eType.Length)> _
        Public Property XSDepthBot() As Double
            Get
                ' Edits the divisor of the depth ratio, so a zero here makes the mesh scale
                ' non-finite.
                Return Parent.XSDepthBot
            End Get
            Set(ByVal value As Double)
                Parent.XSDepthBot = value
            End Set
        End Property
        Private Function ShouldSerializeXSDepthBot() As Boolean
            Return False
        End Function

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        <Browsable(True), _
        [ReadOnly](False), _
        cCategory(CategorySizeAtTop), _
        cDisplayName("Total Width, B"), _
        cDescription("Total section width along local axis-2, at the top of the pier (along bridge axis)."), _
        Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        TypeConverter(GetType(cGlobalConverter)), _
        cUnit(cDisplayUnit.eType.Length)> _
        Public Property XSWidthTop() As Double
            Get
                ' Sets the numerator of the width ratio; equal top and bottom values give a
                ' straight, untapered side.
                Return Parent.XSWidthTop
            End Get
            Set(ByVal value As Double)
                Parent.XSWidthTop = value
            End Set
        End Property
        Private Function ShouldSerializeXSWidthTop() As Boolean
            Return False
        End Function

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        <Browsable(True), _
        [ReadOnly](False), _
        cCategory(CategorySizeAtTop), _
        cDisplayName("Total Depth, D"), _
        cDescription("Total section depth along local axis-3, at the top of the pier (normal to bridge axis)."), _
        Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        TypeConverter(GetType(cGlobalConverter)), _
        cUnit(cDisplayUnit.eType.Length)> _
        Public Property XSDepthTop() As Double
            Get
                ' Sets the numerator of the depth ratio; a top of 1 against a bottom of 2 halves
                ' the depth at the top.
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
        ''' Adds nothing to the base behaviour; this is the place to hide or show properties by
        ''' state.
        ''' </summary>
        Friend Overrides Sub UpdateBrowsableProperties()
            MyBase.UpdateBrowsableProperties()
        End Sub


        ''' <summary>
        ''' Because this class is nested in cTabProperties, the cDisplayName attributes above
        ''' resolve to it rather than the outer one, so display names use cTabProperties as their
        ''' type. cCategory and cDescription still resolve to the cPierRectHollow versions.
        ''' </summary>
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
                ' Names are taken from lambdas, so renaming a property keeps the list valid. The
                ' order is type, material, height, then width, depth and thickness at the bottom,
                ' followed by the same three at the top.
                SortOrder = New String() { _
                    GetPropertyName(Of cTabProperties, BridgePierType)(Function(obj) obj.PierType), _
                    GetPropertyName(Of cTabProperties, String)(Function(obj) obj.Material), _
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.TotalHeight), _
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.XSWidthBot), _
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.XSDepthBot), _
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.ThicknessBot), _
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.XSWidthTop), _
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.XSDepthTop), _
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.ThicknessTop) _
                }
            End Sub

        End Class
    End Class

End Class
