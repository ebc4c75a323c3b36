' Defines a bridge part's common state: an insertion point, three rotation angles, a display
' color, an image name and a stage group. That state is copied through the copy constructor, Clone
' and InitializeMeFrom, and written to or read from a cXMLStream as six tagged values. Overridable
' members return empty analysis-model collections, an empty mesh and empty snap sets until a
' subclass supplies real geometry. GetTriangles and GetLines take whatever mesh GetGeometicMesh
' builds and recolor it for the rendered view. The nested cTabProperties exposes the name,
' insertion point and Z angle in a property grid and writes each edit straight back to the
' component.
Imports System.ComponentModel
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Common
Imports ZENLELIX.NAUtil.Gr3D

Public Class cBridgeComponent
    Inherits cBaseObject
    '
    Public BridgeObjectType As BridgeObjectTypes
    '
    Protected m_RefStrElements As cBaseObjectCollection
    ''' <summary>
    ''' Set to Gray only in InitializeMeFrom, and read back through DisplayColor.
    ''' </summary>
    Protected m_Color As Drawing.Color
    Protected m_ImageName As String
    ''' <summary>
    ''' Both copy paths give the new object a fresh cStageGroup named "None", so a copy never shares
    ''' its source's stage group.
    ''' </summary>
    Protected m_StageGroup As cStageGroup
    '
    Protected m_X0 As Double
    Protected m_Y0 As Double
    Protected m_Z0 As Double
    ''' <summary>
    ''' Rotation angles about the three axes. They are written with the extra "Angle" argument to
    ''' WriteValueLine, unlike the coordinates.
    ''' </summary>
    Protected m_AngX As Double
    Protected m_AngY As Double
    Protected m_AngZ As Double
    '
    Public Overridable Function SubPropertyObject() As cSubProperyObject
        Return New cTabProperties(Me, "Properties")
    End Function
    '
    Public Sub New()
        ' Passes True so that the base Initialize runs for a plain construction.
        Me.New(True)
    End Sub
    '
    Public Sub New(DoInitialize As Boolean)
        ' With False the base Initialize is skipped and every field keeps its type default.
        If DoInitialize Then
            MyBase.Initialize()
        End If
        '
    End Sub
    '
    Public Sub New(value As cBridgeComponent)
        ' Base copy first, then name, insertion point, angles and image name. The color is not
        ' copied here, and the stage group is replaced rather than shared.
        MyBase.New(value)
        MyClass.Name = value.Name
        m_X0 = value.m_X0
        m_Y0 = value.m_Y0
        m_Z0 = value.m_Z0
        m_AngX = value.m_AngX
        m_AngY = value.m_AngY
        m_AngZ = value.m_AngZ
        m_ImageName = value.ImageName
        m_StageGroup = New cStageGroup("None")
    End Sub
    '
    Protected Overrides Sub InitializeMeFrom(inValue As cModelBase)
        Dim tmp As cBridgeComponent
        MyBase.InitializeMeFrom(inValue)
        ' CType passes Nothing through, so with a Nothing argument only the stage-group and color
        ' resets below take effect. An argument that is not a cBridgeComponent makes CType throw.
        tmp = CType(inValue, cBridgeComponent)
        ' These resets happen before and regardless of the copy, so the source's stage group and
        ' color never carry over.
        m_StageGroup = New cStageGroup("None")
        m_Color = Drawing.Color.Gray
        If tmp IsNot Nothing Then
            m_X0 = tmp.m_X0
            m_Y0 = tmp.m_Y0
            m_Z0 = tmp.m_Z0
            m_AngX = tmp.m_AngX
            m_AngY = tmp.m_AngY
            m_AngZ = tmp.m_AngZ
        End If
    End Sub
    '
    Public Overrides Function Clone() As cModelBase
        Dim tmp As cBridgeComponent
        ' Goes through the copy constructor, so a clone gets the same fields that constructor
        ' copies. The result is typed as cModelBase and callers must cast it back.
        tmp = New cBridgeComponent(Me)
        Return tmp
    End Function
    '
    <Browsable(False)>
    Public Property ImageName As String
        Get
            Return m_ImageName
        End Get
        Set(value As String)
            m_ImageName = value
        End Set
    End Property
    '
    <Browsable(False)>
    Public Property StageGroup As cStageGroup
        Get
            Return m_StageGroup
        End Get
        Set(value As cStageGroup)
            m_StageGroup = value
        End Set
    End Property
    '
    <Browsable(False)>
    Public Overridable Property X0 As Double
        Get
            ' X0 is Overridable while Y0 and Z0 are not. Move writes m_X0 directly, so an override
            ' of X0 does not see moves.
            Return m_X0
        End Get
        Set(value As Double)
            m_X0 = value
        End Set
    End Property
    '
    <Browsable(False)>
    Public Property Y0 As Double
        Get
            Return m_Y0
        End Get
        Set(value As Double)
            m_Y0 = value
        End Set
    End Property
    '
    <Browsable(False)>
    Public Property Z0 As Double
        Get
            Return m_Z0
        End Get
        Set(value As Double)
            m_Z0 = value
        End Set
    End Property
    '
    <Browsable(False)>
    Public Property AngleAboutX As Double
        Get
            Return m_AngX
        End Get
        Set(value As Double)
            m_AngX = value
        End Set
    End Property
    '
    <Browsable(False)>
    Public Property AngleAboutY As Double
        Get
            Return m_AngY
        End Get
        Set(value As Double)
            m_AngY = value
        End Set
    End Property
    '
    <Browsable(False)>
    Public Property AngleAboutZ As Double
        Get
            Return m_AngZ
        End Get
        Set(value As Double)
            m_AngZ = value
        End Set
    End Property
    '
    <Browsable(False)>
    Public Overridable Property DisplayColor As System.Drawing.Color
        Get
            ' Gray after InitializeMeFrom, otherwise the Color default until set.
            Return m_Color
        End Get
        Set(value As System.Drawing.Color)
            m_Color = value
        End Set
    End Property
    '
    Public Overridable Sub AddToXMLStream(inStream As cXMLStream, inTag As String, inTab As String)
        '
        inStream.WriteNodeStart(inTag, inTab)
        ' Each value line is indented one inStream.Tab deeper than the node's start and end lines.
        ' Values are written in the order X0, Y0, Z0, then the three angles, but the reader
        ' accepts them in any order.
        With inStream
            .WriteValueLine("X0", m_X0, inTab & inStream.Tab)
            .WriteValueLine("Y0", m_Y0, inTab & inStream.Tab)
            .WriteValueLine("Z0", m_Z0, inTab & inStream.Tab)
            .WriteValueLine("AngleAboutX", m_AngX, inTab & inStream.Tab, "Angle")
            .WriteValueLine("AngleAboutY", m_AngY, inTab & inStream.Tab, "Angle")
            .WriteValueLine("AngleAboutZ", m_AngZ, inTab & inStream.Tab, "Angle")
        End With
        '
        inStream.WriteNodeEnd(inTag, inTab)
        '
    End Sub
    '
    Public Overridable Sub ExtractFromXMLStream(inStream As cXMLStream, inEndTag As String)
        Dim tmpLine As String
        Dim tmpTag As String
        ' Reads from the stream's current position until the end tag or EOF. Each line's tag text
        ' is compared with the six field names, and a match loads ValDouble into that field.
        ' Unknown tags are skipped, and a tag that never appears leaves its field unchanged.
        Do Until inStream.EOF
            '
            inStream.ReadNextLine()
            tmpLine = inStream.TagText
            '
            tmpTag = "X0"
            ' A match jumps to nextloop, so the remaining comparisons, including the end-tag test,
            ' are skipped for that line.
            If tmpLine = tmpTag Then
                m_X0 = inStream.ValDouble
                GoTo nextloop
            End If
            '
            tmpTag = "Y0"
            If tmpLine = tmpTag Then
                m_Y0 = inStream.ValDouble
                GoTo nextloop
            End If
            '
            tmpTag = "Z0"
            If tmpLine = tmpTag Then
                m_Z0 = inStream.ValDouble
                GoTo nextloop
            End If
            '
            tmpTag = "AngleAboutX"
            If tmpLine = tmpTag Then
                m_AngX = inStream.ValDouble
                GoTo nextloop
            End If
            '
            tmpTag = "AngleAboutY"
            If tmpLine = tmpTag Then
                m_AngY = inStream.ValDouble
                GoTo nextloop
            End If
            '
            tmpTag = "AngleAboutZ"
            If tmpLine = tmpTag Then
                m_AngZ = inStream.ValDouble
                GoTo nextloop
            End If
            '
            If tmpLine = inEndTag Then Exit Do
            '
nextloop:
            '
        Loop
    End Sub
    '
    Public Overridable Function GetPointObjects(inOpts As sSAPMeshOptions, inMod As cSapModel) As cSAPPoints
        ' The base component adds nothing to the analysis model, and inOpts and inMod are unused
        ' here. Subclasses override these Get methods to return their points, frames, cables,
        ' shells, solids and restraints.
        Return New cSAPPoints
    End Function
    '
    Public Overridable Function GetFrameObjects(inOpts As sSAPMeshOptions, inMod As cSapModel) As cSAPFrames
        Return New cSAPFrames
    End Function
    '
    Public Overridable Function GetCableObjects(inOpts As sSAPMeshOptions, inMod As cSapModel) As cSAPCables
        Return New cSAPCables
    End Function
    '
    Public Overridable Function GetShellObjects(inOpts As sSAPMeshOptions, inMod As cSapModel) As cSapAreas
        Return New cSapAreas
    End Function
    '
    Public Overridable Function GetSolidObjects(inOpts As sSAPMeshOptions, inMod As cSapModel) As List(Of cSAPSolid)
        Dim tmp As New List(Of cSAPSolid)
        Return tmp
    End Function
    '
    Public Overridable Function GetRestraints(inOpts As sSAPMeshOptions, inMod As cSapModel) As cSAPRestraints
        Return New cSAPRestraints
    End Function
    '
    <Browsable(False)>
    Public Overridable Property SubPropertyObjects As List(Of cSubProperyObject)
        Get
            ' Returns Nothing by default and the setter ignores its value, so callers must handle
            ' Nothing.
            Return Nothing
        End Get
        Set(value As List(Of cSubProperyObject))
        End Set
    End Property

    '
    Protected Function GetPointsForXSSection(inBx As Double, inBy As Double) As sPoint3D()
        ' Fills indices 1 to 11; index 0 is not assigned. Points 1 to 4 are the outer rectangle
        ' counterclockwise from the lower-left corner. Points 5 to 9 are an inner rectangle inset
        ' by tmparc (1.0), traced clockwise and closed. Points 10 and 11 return to the outer
        ' top-left and bottom-left corners, forming one ring-shaped outline. Example Bx=6, By=4:
        ' outer corners at ±3, ±2, and inner points (-2,1), (2,1), (2,-1), (-2,-1), (-2,1). With
        ' Bx or By at 2 or less, the inner rectangle collapses or crosses over.
        Dim i As Integer
        Dim xy(11) As sPoint3D
        Dim tmparc As Double
        '
        tmparc = 1.0#
        xy(1) = New sPoint3D(-inBx / 2.0#, -inBy / 2.0#, 0.0#)
        xy(2) = New sPoint3D(+inBx / 2.0#, -inBy / 2.0#, 0.0#)
        xy(3) = New sPoint3D(+inBx / 2.0#, +inBy / 2.0#, 0.0#)
        xy(4) = New sPoint3D(-inBx / 2.0#, +inBy / 2.0#, 0.0#)
        xy(5) = New sPoint3D(-inBx / 2.0# + tmparc, +inBy / 2.0# - tmparc, 0.0#)
        '
        xy(6) = New sPoint3D(+inBx / 2.0# - tmparc, +inBy / 2.0# - tmparc, 0.0#)
        xy(7) = New sPoint3D(+inBx / 2.0# - tmparc, -inBy / 2.0# + tmparc, 0.0#)
        xy(8) = New sPoint3D(-inBx / 2.0# + tmparc, -inBy / 2.0# + tmparc, 0.0#)
        xy(9) = New sPoint3D(-inBx / 2.0# + tmparc, +inBy / 2.0# - tmparc, 0.0#)
        xy(10) = New sPoint3D(-inBx / 2.0#, +inBy / 2.0#, 0.0#)
        xy(11) = New sPoint3D(-inBx / 2.0#, -inBy / 2.0#, 0.0#)
        Return xy
    End Function
    '
    Protected Function GetPointsForXSSection(inDia As Double, inNMesh As Integer) As sPoint3D()
        Dim tmpPts() As sPoint3D
        Dim radius As Double
        Dim di As Double
        Dim i As Integer
        Dim angle As Double
        '
        ReDim tmpPts(inNMesh + 1)
        radius = inDia / 2.0#
        ' Example inDia=2, inNMesh=4: di=π/2, giving (1,0), (0,1), (-1,0), (0,-1), (1,0) up to
        ' rounding. With inNMesh=0, di is infinite and the single point's coordinates come out
        ' NaN.
        di = 2 * Math.PI / inNMesh
        For i = 0 To inNMesh
            angle = di * i
            tmpPts(i + 1) = New sPoint3D(radius * Math.Cos(angle), radius * Math.Sin(angle), 0)
        Next
        '
        Return tmpPts
        '
    End Function
    '
    Protected Function GetSAPLineSection(inName As String, inBx As Double, inBy As Double) As cFrameSection
        ' inBy is passed before inBx, and every section made here uses the Pylon material usage.
        Return New cFrameSection(inName, eStandardMatUsage.Pylon, inBy, inBx)
    End Function
    '
    Public Function GetTriangles(inParentID As String, inDispSetting As DisplaySettings) As cGMEntities
        ' Builds a fresh mesh from the overridable GetGeometicMesh on every call, so the base
        ' class returns an empty collection. Only triangle entities are returned.
        Dim tmpParentID As String
        Dim tmpEnts As cGMEntities
        Dim tmpCol As cGMEntities
        '
        tmpParentID = inParentID & "|" & Me.Name
        tmpEnts = Me.GetGeometicMesh(inDispSetting)
        tmpCol = tmpEnts.GetEntities(eGeomEntityTypes.GMTriangle)
        tmpEnts.GetEntities(eGeomEntityTypes.GMLine)
        '
        Dim tmpDispOpts As cObjDisplayOpt
        Dim tmpUsePointColors As Boolean
        Dim tmpUseDevLocalCords As Boolean
        Dim tmpLineColor As Integer
        Dim tmpFillColor As Integer
        Dim tmpIsSelected As Boolean
        '
        tmpDispOpts = inDispSetting.GetObjectDisplayProps(Me, inDispSetting)
        tmpUsePointColors = inDispSetting.UsePointColors
        tmpUseDevLocalCords = inDispSetting.UseDevelopedCords
        ' ToArgb of an opaque color is negative because alpha 255 sets the sign bit. For example,
        ' gray 128,128,128 gives -8355712, and Math.Abs below turns it into 8355712.
        tmpFillColor = tmpDispOpts.FillColor.ToArgb
        tmpLineColor = tmpDispOpts.LineColor.ToArgb
        tmpIsSelected = Me.Selected
        '
        With inDispSetting
            '
            Select Case .ModelViewType
                Case eModelViewTypes.RenderedView
                    ' Only the rendered view recolors; wireframe and other views return triangles
                    ' with the colors the mesh gave them. DirectCast throws on an item of another
                    ' type, while the Nothing test only skips empty items.
                    For Each tmp In tmpCol.Items
                        Dim tmpTriangle As cGMTriangle
                        tmpTriangle = DirectCast(tmp, cGMTriangle)
                        If tmpTriangle IsNot Nothing Then
                            tmpTriangle.Color = Math.Abs(tmpFillColor)
                        End If
                    Next
                Case eModelViewTypes.WireFrameView 'wireframe view
                Case Else
            End Select
            '
        End With
        Return tmpCol
        '
    End Function
    '
    Public Function GetLines(inParentID As String, inDispSetting As DisplaySettings) As cGMEntities
        ' Mirrors GetTriangles but returns line entities and colors them with the display line
        ' color instead of the fill color.
        Dim tmpParentID As String
        Dim tmpEnts As cGMEntities
        Dim tmpCol As cGMEntities
        '
        tmpParentID = inParentID & "|" & Me.Name
        tmpEnts = Me.GetGeometicMesh(inDispSetting)
        tmpEnts.GetEntities(eGeomEntityTypes.GMTriangle)
        tmpCol = tmpEnts.GetEntities(eGeomEntityTypes.GMLine)
        '
        Dim tmpDispOpts As cObjDisplayOpt
        Dim tmpUsePointColors As Boolean
        Dim tmpUseDevLocalCords As Boolean
        Dim tmpLineColor As Integer
        Dim tmpFillColor As Integer
        Dim tmpIsSelected As Boolean
        '
        tmpDispOpts = inDispSetting.GetObjectDisplayProps(Me, inDispSetting)
        tmpUsePointColors = inDispSetting.UsePointColors
        tmpUseDevLocalCords = inDispSetting.UseDevelopedCords
        tmpFillColor = tmpDispOpts.FillColor.ToArgb
        tmpLineColor = tmpDispOpts.LineColor.ToArgb
        tmpIsSelected = Me.Selected
        '
        With inDispSetting
            '
            Select Case .ModelViewType
                Case eModelViewTypes.RenderedView
                    ' As in GetTriangles, only the rendered view recolors. Every item must be a
                    ' cGMLine or DirectCast throws.
                    For Each tmp In tmpCol.Items
                        Dim tmpTriangle As cGMLine
                        tmpTriangle = DirectCast(tmp, cGMLine)
                        If tmpTriangle IsNot Nothing Then
                            tmpTriangle.Color = Math.Abs(tmpLineColor)
                        End If
                    Next
                Case eModelViewTypes.WireFrameView 'wireframe view
                Case Else
            End Select
            '
        End With
        Return tmpCol
        '
    End Function
    '
    Public Overridable Function NameForSelection() As String
        ' Defaults to the object's own name; subclasses may return another label for selection.
        Return Name
    End Function
    '
    Public Overridable Function GetGeometicMesh(inDispSetting As cDisplaySettings) As cGMEntities
        ' The empty mesh here is why GetTriangles and GetLines return nothing for a base
        ' component.
        Return New cGMEntities(0)
    End Function
    '
    ''' <summary>
    ''' Adds this object's children under its node in the model tree; none by default.
    ''' </summary>
    Public Overridable Sub UpdateTreeView(ByVal inNode As System.Windows.Forms.TreeNode, Optional ByVal inAddChildren As Boolean = True)
    End Sub
    '
    Public Overridable Function GetPointsForSnap() As cGMEntities
        ' Base component offers no snap points or snap lines.
        Return New cGMEntities
    End Function
    '
    Public Overridable Function GetLinesForSnap() As cGMEntities
        Return New cGMEntities
    End Function
    '
    Public Overridable Sub UpdateBounds(ByRef inB As sBounds3D)
    End Sub
    '
    Public Overridable Sub Transform(inMat As sMatrix)
    End Sub

    Public Overridable Sub Move(inDx As Double, inDy As Double, inDz As Double)
        ' Shifts only the insertion point; the angles are untouched. Example: from (10,5,3),
        ' Move(1,0,-2) gives (11,5,1).
        m_X0 += inDx
        m_Y0 += inDy
        m_Z0 += inDz
    End Sub
    '
    '
    '
    <TypeConverter(GetType(cTabProperties.PropertyNameSorter))>
    Private Class cTabProperties
        Inherits cSubProperyObject
        '
        Protected Const CategoryGeneral As String = "General" & "\11"
        Protected Const CategoryLocation As String = "Location" & "\2"
        Protected Const CategoryRotation As String = "Rotation" & "\1"
        '
        Public Parent As cBridgeComponent
        '
        Public Sub New(inObj As cBridgeComponent,
                   inCap As String)
            ' All properties below read and write through Parent, so the wrapper keeps no state of
            ' its own beyond the caption.
            Me.Parent = inObj
            Me.Caption = inCap
            '
            Call UpdateBrowsableProperties()
            '
        End Sub
        '
        '
        '
        <Browsable(True), [ReadOnly](False)>
        <cModelNamed.cCategory(CategoryGeneral)>
        <cDisplayName("Name")>
        <cModelNamed.cDescription("Object Name.")>
        Public Overrides Overloads Property Name As String
            Get
                ' Renaming here renames the component itself.
                Return Me.Parent.Name
            End Get
            Set(value As String)
                Me.Parent.Name = value
            End Set
        End Property
        '
        Private Function ShouldSerializeName() As Boolean
            ' By the ComponentModel ShouldSerialize convention, False makes the grid treat the
            ' value as never changed from its default. Each ShouldSerialize function below does
            ' the same.
            Return False
        End Function

        <Browsable(True), [ReadOnly](False)>
        <cModelNamed.cCategory(CategoryLocation)>
        <cDisplayName("Insertion Point X")>
        <cModelNamed.cDescription("Insertion point along at X.")>
        <System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property InsertionPointX As Double
            Get
                ' Goes through Parent.X0, so an override of X0 in a subclass is honored here,
                ' unlike in Move.
                Return Me.Parent.X0
            End Get
            Set(value As Double)
                Me.Parent.X0 = value
            End Set
        End Property
        '
        Private Function ShouldSerializeInsertionPointX() As Boolean
            Return False
        End Function
        '
        <Browsable(True), [ReadOnly](False)>
        <cModelNamed.cCategory(CategoryLocation)>
        <cDisplayName("Insertion Point Y")>
        <cModelNamed.cDescription("Insertion point along at Y.")>
        <System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property InsertionPointY As Double
            Get
                ' Y and Z are stored directly on the parent's fields through its non-overridable
                ' properties.
                Return Me.Parent.Y0
            End Get
            Set(value As Double)
                Me.Parent.Y0 = value
            End Set
        End Property
        '
        Private Function ShouldSerializeInsertionPointY() As Boolean
            Return False
        End Function
        '
        <Browsable(True), [ReadOnly](False)>
        <cModelNamed.cCategory(CategoryLocation)>
        <cDisplayName("Insertion Point Z")>
        <cModelNamed.cDescription("Insertion point along at Z.")>
        <System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property InsertionPointZ As Double
            Get
                Return Me.Parent.Z0
            End Get
            Set(value As Double)
                Me.Parent.Z0 = value
            End Set
        End Property
        '
        Private Function ShouldSerializeInsertionPointZ() As Boolean
            Return False
        End Function
        '
        <Browsable(True), [ReadOnly](False)>
        <cModelNamed.cCategory(CategoryRotation)>
        <cDisplayName("Angle about Z")>
        <cModelNamed.cDescription("Angle about Z axis.")>
        <System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property AngleAboutZ As Double
            Get
                ' Only the Z rotation is editable in this grid; the X and Y angles are reachable
                ' only through code or the XML stream.
                Return Me.Parent.AngleAboutZ
            End Get
            Set(value As Double)
                Me.Parent.AngleAboutZ = value
            End Set
        End Property
        '
        Private Function ShouldSerializeAngleAboutZ() As Boolean
            Return False
        End Function
        '
        Friend Overrides Sub UpdateBrowsableProperties()
            ' Adds nothing to the base behavior; the grid's browsable set is whatever the base
            ' decides.
            MyBase.UpdateBrowsableProperties()
        End Sub
        '
        Public Class cDisplayNameAttribute
            Inherits cDisplayNameAttributeBase
            '
            Public Sub New(DisplayText As String)
                MyBase.New(DisplayText)
            End Sub
            '
            Protected Overrides ReadOnly Property MyType As Type
                Get
                    ' Tells cDisplayNameAttributeBase which property type this attribute belongs
                    ' to.
                    Return GetType(cTabProperties)
                End Get
            End Property
            '
        End Class
        '
        Public Class PropertyNameSorter
            Inherits cPropertyNameSorterBase
            Public Sub New()
                ' Grid order: Name, then insertion point X, Y and Z, then the Z angle. Properties
                ' are named through selector lambdas rather than literal strings.
                Me.SortOrder = {
                                GetPropertyName(Of cTabProperties, String)(Function(obj) obj.Name),
                                GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.InsertionPointX),
                                GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.InsertionPointY),
                                GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.InsertionPointZ),
                                GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.AngleAboutZ)
                                }
            End Sub
        End Class


    End Class
    '
    '
    '
End Class
'
'
'
'
