' Models a solid circular bridge pier whose section may taper from a bottom diameter to a top
' diameter, built on cBridgePier. When the object is not copied from another instance, default
' diameters are chosen from the database length unit. The diameters are saved in a versioned
' stream block ahead of the base data. The same diameters drive a tapered extruded display mesh, a
' bounds update along the pier axis, and one analysis frame element plus optional transom frames.
' Grid editing goes through the nested cTabProperties object, which forwards every value to its
' parent pier.
Option Strict On

Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Common
Imports ZENLELIX.NAUtil.Gr3D
Imports System.ComponentModel
Imports System.Drawing.Design

<cClassIDAttribute("afb0a2dc-c66d-4c0f-8711-54ca8d4371ec"), TypeConverter(GetType(cPierCircularSolid.PropertyNameSorter))>
Public Class cPierCircularSolid
    Inherits cBridgePier
    ''' <summary>
    ''' Stream format version written by WriteSelf; ReadSelf rejects versions below 1 or above this
    ''' value, and only version 2 onward carries the diameters.
    ''' </summary>
    Private Const s_ClassVersion As Integer = 2

    ''' <summary>
    ''' Diameters are in database length units. GetGeometicMesh divides the top diameter by the
    ''' bottom one, so a bottom diameter of zero gives a non-finite taper ratio.
    ''' </summary>
    Protected m_XSDiaBot As Double
    Protected m_XSDiaTop As Double

#Region "Constructors"
    Public Sub New()
        Me.New(True)
    End Sub
    ''' <summary>
    ''' The base is built with False, and initialization is requested here only when DoInitialize is
    ''' True. A caller passing False gets an object with no defaults applied.
    ''' </summary>
    Public Sub New(DoInitialize As Boolean)
        MyBase.New(False) 'do not initialize, it will be done here
        If DoInitialize Then
            MyBase.Initialize()
        End If
    End Sub
    ''' <summary>
    ''' Copy constructor used by Clone; InitializeMeFrom copies both the base state and the two
    ''' diameters.
    ''' </summary>
    Public Sub New(value As cPierCircularSolid)
        MyBase.New(False)
        InitializeMeFrom(value)
    End Sub

    ''' <summary>
    ''' Assigns the given dimensions directly rather than going through InitializeMeFrom, then marks
    ''' the pier as circular solid.
    ''' </summary>
    Public Sub New(inName As String, inTotalHeight As Double, inDiaBot As Double, inXSDiaTop As Double)
        Me.Name = inName
        m_TotalHeight = inTotalHeight
        m_XSDiaBot = inDiaBot
        m_XSDiaTop = inXSDiaTop
        m_PierType = BridgePierType.eCircularSolid
    End Sub
#End Region

#Region "Initialization methods"
    ''' <summary>
    ''' The base copies first. The diameters are copied only when the source really is a
    ''' cPierCircularSolid; a Nothing or other-typed source gets unit-based defaults and the pier
    ''' type instead. ImageName is set on both paths.
    ''' </summary>
    Protected Overloads Overrides Sub InitializeMeFrom(inValue As cModelBase)
        MyBase.InitializeMeFrom(inValue)
        Dim doInitialize As Boolean = True
        Dim p As cPierCircularSolid
        If inValue IsNot Nothing Then
            p = TryCast(inValue, cPierCircularSolid)
            If p IsNot Nothing Then
                doInitialize = False
                m_XSDiaBot = p.m_XSDiaBot
                m_XSDiaTop = p.m_XSDiaTop
            End If
        End If
        ImageName = "Pier_Solid_Circle"
        If doInitialize Then
            InitializeDefaultValues()
            m_PierType = BridgePierType.eCircularSolid
        End If
    End Sub
    ''' <summary>
    ''' Picks a 84-inch diameter for imperial units and 2 m for metric, scaled into the database
    ''' unit. For example, eFt gives 84 × 1/12 = 7.0, eCm gives 200 and eMm gives 2000. Any other
    ''' unit matches no Case and leaves both fields unchanged.
    ''' </summary>
    Private Sub InitializeDefaultValues()
        Dim convFactor As Double = 1.0
        Select Case ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit
            Case eLengthUnitType.eFt, eLengthUnitType.eInch
                ' Within the imperial case, inches keep the factor 1 and feet divide by 12.
                If ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = eLengthUnitType.eInch Then
                    convFactor = 1.0
                Else
                    convFactor = 1 / 12.0#
                End If
                m_XSDiaBot = 84.0# * convFactor
                m_XSDiaTop = 84.0# * convFactor

            Case eLengthUnitType.eCm, eLengthUnitType.eMm, eLengthUnitType.eM
                ' Metres keep factor 1, centimetres use 100, and anything else reaching this
                ' branch (millimetres) uses 1000.
                If ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = eLengthUnitType.eM Then
                    convFactor = 1.0
                ElseIf ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = eLengthUnitType.eCm Then
                    convFactor = 100.0
                Else
                    convFactor = 1000.0#
                End If
                m_XSDiaBot = 2.0# * convFactor
                m_XSDiaTop = 2.0# * convFactor
        End Select
    End Sub
#End Region
    ''' <summary>
    ''' Create a perfect clone of myself
    ''' </summary>
    Public Overrides Function Clone() As cModelBase
        ' Going through the copy constructor means the clone is filled by InitializeMeFrom, the
        ' same path as any other copy.
        Return New cPierCircularSolid(Me)
    End Function

#Region "Properties"

    ''' <summary>
    ''' Hidden from the grid; users edit it through cTabProperties. The setter stores the value with
    ''' no range check.
    ''' </summary>
    <Browsable(False)>
    Public Property XSDiaBot As Double
        Get
            Return m_XSDiaBot
        End Get
        Set(value As Double)
            m_XSDiaBot = value
        End Set
    End Property
    '''<summary>Total section diameter at the top of the pier.</summary>
    <Browsable(False)>
    Public Property XSDiaTop As Double
        Get
            Return m_XSDiaTop
        End Get
        Set(value As Double)
            m_XSDiaTop = value
        End Set
    End Property

#End Region
    ''' <summary>
    ''' Reads its own block in the order WriteSelf writes it: version, then the two diameters, then
    ''' the base data inside the same start/end pair. A version-1 stream skips the diameters, so
    ''' they keep whatever the object held before reading.
    ''' </summary>
    Protected Overrides Sub ReadSelf(stream As ZENLELIX.ZenvoTia.IStreamRead)
        'Reads the contents of this object from the stream
        If stream Is Nothing Then Throw New cException(cCommonException.eType.eStreamNoDataRead)
        Dim s As IStreamRead = stream    'get the base stream reference
        Dim ver As Integer
        s.ReadStart()
        s.Read("s_ClassVersion", ver)
        If ver <= 0 OrElse ver > s_ClassVersion Then Throw New cException(cCommonException.eType.eStreamIncompatibleVersion)
        ' Diameters exist in the stream only from version 2.
        If ver >= 2 Then
            s.Read("XSDiaBot", m_XSDiaBot)
            s.Read("XSDiaTop", m_XSDiaTop)
        End If
        If ver <= 2 Then
            MyBase.ReadSelf(stream)
        Else
            Throw New cException(cCommonException.eType.eStreamIncompatibleVersion)
        End If
        s.ReadEnd()
    End Sub
    ''' <summary>
    ''' The write order must mirror ReadSelf: type name, version, bottom diameter, top diameter,
    ''' base data, then the end marker.
    ''' </summary>
    Protected Overrides Sub WriteSelf(stream As IStreamWrite)
        'Writes the contents of this object out to the stream
        If stream Is Nothing Then Throw New cException(cCommonException.eType.eStreamNoDataRead)
        stream.WriteStart(Me.GetType().ToString)
        stream.Write("s_ClassVersion", s_ClassVersion)
        With stream
            .Write("XSDiaBot", m_XSDiaBot)
            .Write("XSDiaTop", m_XSDiaTop)
            MyBase.WriteSelf(stream)
            .WriteEnd()
        End With
    End Sub
    ''' <summary>
    ''' Extrudes a section built from the bottom diameter and 16 passed as the point argument along
    ''' local Z from 0 to TotalHeight. The far end is scaled by top/bottom; for example, 2.0 and 1.5
    ''' give 0.75. The mesh is then rotated about Z by m_AngZ degrees and moved down by TotalHeight,
    ''' so it spans Z0 − H up to Z0. It also sets ParentType on the caller's mesh preferences.
    ''' </summary>
    Public Overrides Function GetGeometicMesh(inDS As cDisplaySettings) As cGMEntities
        inDS.MeshPrefs.ParentType = "Pylon"
        Dim gmEntities As New cGMEntities(0)
        Dim pts() As sPoint3D = GetPointsForXSSection(m_XSDiaBot, 16)
        Dim pxs As New sPolygonXS(pts, New sPoint3D(0, 0, 0), New sPoint3D(0, 0, 0), New sPoint3D(0, 0, m_TotalHeight))
        ' Two stations at 0 and 1; both scale arrays receive the same values, 1 at the start and
        ' the top/bottom ratio at the end.
        Dim ep As New sExtrudeParams(2, New Double() {0, 1}, New Double() {1, m_XSDiaTop / m_XSDiaBot},
                                     New Double() {1, m_XSDiaTop / m_XSDiaBot}, True)
        Dim newMesh As cGMEntities = pxs.GetGlobalMesh(inDS.MeshPrefs, ep)
        gmEntities.Add(newMesh)
        gmEntities.AssignColor(xApp.DisplaySettings.GetColorForObjectTag(Me, BriviNor.Core.BridgeObjectDisplayTags.Pier))
        gmEntities.Transform(sMatrix.RotationZ(xApp.DegToRad(Me.m_AngZ)))
        gmEntities.Move(Me.m_X0, Me.m_Y0, Me.m_Z0 - Me.m_TotalHeight)
        Return gmEntities
    End Function
    ''' <summary>
    ''' Grows the bounds by the two axis end points only, from Z0 − H to Z0, not by the section
    ''' radius. The rotation about Z leaves points on the Z axis unchanged.
    ''' </summary>
    Public Overrides Sub UpdateBounds(ByRef inB As sBounds3D)
        Dim line1 As New sLine3D(New sPoint3D(0, 0, -m_TotalHeight), New sPoint3D(0, 0, 0))
        line1.Transform(sMatrix.RotationZ(xApp.DegToRad(m_AngZ)))
        line1.Move(m_X0, m_Y0, m_Z0)
        line1.Pt1.UpdateBounds(inB)
        line1.Pt2.UpdateBounds(inB)
    End Sub
    ''' <summary>
    ''' Builds one frame from the bottom (Z0 − H) to the top (Z0) at X0, Y0 with no plan rotation
    ''' applied. The start and end sections use the bottom and top diameters. Transom frames, when
    ''' present, are appended after the pier frame.
    ''' </summary>
    Public Overrides Function GetFrameObjects(inOpts As sSAPMeshOptions, inMod As cSapModel) As cSAPFrames
        Dim newFramePier As New cSAPFrame
        With newFramePier
            .Name = Me.Name
            .Pt1 = New cSAPPoint(m_X0, m_Y0, m_Z0 - m_TotalHeight)
            .Pt2 = New cSAPPoint(m_X0, m_Y0, m_Z0)
            ' Both end sections share the name Name & "-XS" and differ only in diameter; the model
            ' resolves the frame property from the pair.
            .StartXs = New cFrameSection(MyBase.Name & "-XS", eStandardMatUsage.Pier, m_XSDiaBot)
            .EndXs = New cFrameSection(MyBase.Name & "-XS", eStandardMatUsage.Pier, m_XSDiaTop)
            .FrameProp = inMod.GetFrameProperty(eStandardMatUsage.Pier, .StartXs, .EndXs)
            .XSAngle = 90.0
            .AddGroup(Me.StageGroup.Name)
        End With

        Dim col As New cSAPFrames
        col.Add(newFramePier)
        If MyBase.HasTransom Then
            col.AddRange(GetTransomAsFrames(inMod))
        End If
        Return col
    End Function
#Region "BridgePropertyObjects"
    ''' <summary>
    ''' Builds a fresh list on every read, holding a single "Properties" tab; any assigned list is
    ''' ignored by the empty setter.
    ''' </summary>
    <Browsable(False)>
    Public Overrides Property SubPropertyObjects As List(Of cSubProperyObject)
        Get
            Dim ppo As New List(Of cSubProperyObject)
            ppo.Add(New cTabProperties(Me, "Properties"))
            Return ppo
        End Get
        Set(value As List(Of cSubProperyObject))
        End Set
    End Property
#End Region
#Region "Custom Property Handlers"
    Public Class PropertyNameSorter
        Inherits cPropertyNameSorterBase
        Public Sub New()
            ' An empty sort order for the pier itself; the ordered list lives in
            ' cTabProperties.PropertyNameSorter.
            SortOrder = New String() {}
        End Sub
    End Class
    ''' <summary>override base class so that we return "old" string
    ''' if the Description is not found in the Resource, which we may
    ''' have been provided with during callback at registration time.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase
        Public Sub New(Description As String)
            MyBase.New(Description)
        End Sub
        '' implement this property to support various property attributes
        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                ' Returning this class ties the base attribute's resource lookup to
                ' cPierCircularSolid.
                Return GetType(cPierCircularSolid)
            End Get
        End Property
    End Class

    Public Class cCategoryAttribute
        Inherits cCategoryAttributeBase
        Public Sub New(CategoryData As String)
            MyBase.New(CategoryData)
        End Sub
        '' implement this property to support various property attributes
        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cPierCircularSolid)
            End Get
        End Property
        Public ReadOnly Property Description As String
            Get
                ' Translates the category text through cI18N.GT, keyed by this class's full type
                ' name.
                Return cI18N.GT(Category, MyType.FullName)
            End Get
        End Property
    End Class

    Public Class cDisplayNameAttribute
        Inherits cDisplayNameAttributeBase
        Public Sub New(DisplayText As String)
            MyBase.New(DisplayText)
        End Sub
        '' implement this property to support various property attributes
        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cPierCircularSolid)
            End Get
        End Property
    End Class
    Public Class cUserTableAttribute
        Inherits cUserTableAttributeBase
        Public Sub New(DefaultUserFieldName As String, ShowField As Boolean, Optional RepeatFieldAtTableBreaks As Boolean = False)
            MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
        End Sub
        '' implement this property to support various property attributes
        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cPierCircularSolid)
            End Get
        End Property
    End Class
#End Region
    '''<summary>Define the Tab Propertie class for this class, since we dont handle the base class's properties </summary>
    <TypeConverter(GetType(cTabProperties.PropertyNameSorter))>
    Private Class cTabProperties
        Inherits cSubProperyObject
        Protected Const CategoryGeneral As String = "General\3"
        Protected Const CategorySizeAtBottom As String = "Size at Bottom\2"
        Protected Const CategorySizeAtTop As String = "Size at Top\1"
        <Browsable(False)>
        Public Property Parent As cPierCircularSolid

        ''' <summary>
        ''' Holds the pier being edited; every property below reads and writes through Parent, so
        ''' grid edits change the pier immediately.
        ''' </summary>
        Public Sub New(inObj As cPierCircularSolid, inCap As String)
            Me.Parent = inObj
            Me.Caption = inCap
            UpdateBrowsableProperties()
        End Sub
        ''' <summary>
        ''' Kept hidden from the grid, though still forwarded to the parent's colour.
        ''' </summary>
        <Browsable(False)>
        <[ReadOnly](False)>
        <cModelNamed.cCategoryAttribute(CategoryGeneral)>
        <cDisplayNameAttribute("Color")>
        <cModelNamed.cDescriptionAttribute("Display Color.")>
        Public Property DisplayColor As System.Drawing.Color
            Get
                Return Parent.DisplayColor
            End Get
            Set(value As System.Drawing.Color)
                Parent.DisplayColor = value
            End Set
        End Property
        ''' <summary>
        ''' Returning False tells the component model the value never differs from its default. The
        ''' grid therefore doesn't show it in bold, and designer serialization skips it; the same
        ''' holds for the other ShouldSerialize functions here.
        ''' </summary>
        Private Function ShouldSerializeDisplayColor() As Boolean
            Return False
        End Function
        ''' <summary>
        ''' Shown but read-only, because the pier type is fixed by this class.
        ''' </summary>
        <Browsable(True)>
        <[ReadOnly](True)>
        <cModelNamed.cCategoryAttribute(CategoryGeneral)>
        <cDisplayNameAttribute("Pier Type")>
        <cModelNamed.cDescriptionAttribute("Section type of the pier.")>
        <TypeConverter(GetType(cEnumTypeConverter))>
        Public Property PierType As BridgePierType
            Get
                Return Parent.PierType
            End Get
            Set(value As BridgePierType)
                Parent.PierType = value
            End Set
        End Property
        Private Function ShouldSerializePierType() As Boolean
            Return False
        End Function
        <Browsable(True)>
        <[ReadOnly](False)>
        <cModelNamed.cCategoryAttribute(CategoryGeneral)>
        <cDisplayNameAttribute("Total Height, H")>
        <cModelNamed.cDescriptionAttribute("Total Height of the Pier from the Top of the Deck.")>
        <TypeConverter(GetType(cGlobalConverter))>
        <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor))>
        <cUnitAttribute(cDisplayUnit.eType.eLength)>
        Public Property TotalHeight As Double
            Get
                ' The height is stored on the base pier; the mesh, bounds and frame all measure
                ' downward from Z0 by this amount.
                Return Parent.TotalHeight
            End Get
            Set(value As Double)
                Parent.TotalHeight = value
            End Set
        End Property
        Private Function ShouldSerializeTotalHeight() As Boolean
            Return False
        End Function
        <Browsable(True)>
        <[ReadOnly](False)>
        <cModelNamed.cCategoryAttribute(CategorySizeAtBottom)>
        <cDisplayNameAttribute("Diameter, D")>
        <cModelNamed.cDescriptionAttribute("Total section diameter at the bottom of the pier.")>
        <TypeConverter(GetType(cGlobalConverter))>
        <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor))>
        <cUnitAttribute(cDisplayUnit.eType.eLength)>
        Public Property XSDiaBot As Double
            Get
                ' Both diameter properties share the display name "Diameter, D" and are told apart
                ' only by their bottom and top categories.
                Return Parent.XSDiaBot
            End Get
            Set(value As Double)
                Parent.XSDiaBot = value
            End Set
        End Property
        Private Function ShouldSerializeXSDiaBot() As Boolean
            Return False
        End Function
        <Browsable(True)>
        <[ReadOnly](False)>
        <cModelNamed.cCategoryAttribute(CategorySizeAtTop)>
        <cDisplayNameAttribute("Diameter, D")>
        <cModelNamed.cDescriptionAttribute("Total section diameter at the top of the pier.")>
        <TypeConverter(GetType(cGlobalConverter))>
        <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor))>
        <cUnitAttribute(cDisplayUnit.eType.eLength)>
        Public Property XSDiaTop As Double
            Get
                Return Parent.XSDiaTop
            End Get
            Set(value As Double)
                Parent.XSDiaTop = value
            End Set
        End Property
        Private Function ShouldSerializeXSDiaTop() As Boolean
            Return False
        End Function
#Region "Custom Property Handlers"
        ''' <summary>
        ''' Adds nothing beyond the base behaviour.
        ''' </summary>
        Friend Overrides Sub UpdateBrowsableProperties()
            MyBase.UpdateBrowsableProperties()
        End Sub
        Public Class cDisplayNameAttribute
            Inherits cDisplayNameAttributeBase
            Public Sub New(DisplayText As String)
                MyBase.New(DisplayText)
            End Sub
            '' implement this property to support various property attributes
            Protected Overrides ReadOnly Property MyType() As System.Type
                Get
                    ' Unlike the cModelNamed description and category attributes used above,
                    ' display names resolve against cTabProperties.
                    Return GetType(cTabProperties)
                End Get
            End Property
        End Class
        Public Class PropertyNameSorter
            Inherits cPropertyNameSorterBase

            Public Sub New()
                ' Fixes the grid order as colour, pier type, height, bottom diameter, top
                ' diameter. The names come from lambdas, so renaming a property keeps the list in
                ' step.
                Me.SortOrder = New String() {
                    GetPropertyName(Function(obj As cTabProperties) obj.DisplayColor),
                    GetPropertyName(Function(obj As cTabProperties) obj.PierType),
                    GetPropertyName(Function(obj As cTabProperties) obj.TotalHeight),
                    GetPropertyName(Function(obj As cTabProperties) obj.XSDiaBot),
                    GetPropertyName(Function(obj As cTabProperties) obj.XSDiaTop)
                }
            End Sub
        End Class
#End Region
    End Class

End Class
