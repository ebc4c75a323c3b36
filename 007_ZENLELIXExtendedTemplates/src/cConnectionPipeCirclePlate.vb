' Models a connection where a pipe meets a circular plate at an adjustable angle, and builds its
' mesh. The outer class holds the plate radius and thickness, the pipe diameter, length and wall
' thickness, and the angle. Each setter checks a new value against the current values of the
' others and silently drops values that break the limits, so the order in which values are set can
' matter; for example, the plate radius may have to grow before the pipe diameter can. ReadSelf
' and WriteSelf store these fields after the base data under a class version. GetLocalMesh turns
' them into a plate with a widened hole, an optional cap and a pipe cut at the angle. The private
' cTabProperties tab forwards every grid get and set to its parent, so the parent's checks also
' apply to grid edits.
Option Explicit On

Imports System.ComponentModel
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Gr3D


''' ----------------------------------------------------------------------------------------
''' -------------------------- cConnectionPipeCirclePlate begin --------------------------
''' ----------------------------------------------------------------------------------------

<System.ComponentModel.TypeConverter(GetType(cConnectionPipeCirclePlate.PropertyNameSorter))>
<cClassID("60723010-d600-4535-9878-476d2a476210")>
Public Class cConnectionPipeCirclePlate

    Inherits cTemplateComponent
    ''' <summary>
    ''' Written by WriteSelf. ReadSelf accepts stream versions 1 up to this value, so raising it is
    ''' what lets new fields be read while older streams still load.
    ''' </summary>
    Private Const s_ClassVersion As Integer = 2 ' File Version

    Public Class PropertyNameSorter
        Inherits cPropertyNameSorterBase

        Public Sub New()
            'dont need to sort because one tab only; use on the fly ordering
            SortOrder = {}
        End Sub
    End Class

    Public Sub New()
        Me.New(True)
    End Sub
    ''' <summary>
    ''' The base is constructed with False, so base initialization happens only through
    ''' MyBase.Initialize and only when DoInitialize is True.
    ''' </summary>
    Public Sub New(ByVal DoInitialize As Boolean)
        MyBase.New(False)
        If DoInitialize Then
            MyBase.Initialize()
        End If
    End Sub
    ''' <summary>
    ''' Copy constructor used by Clone. It skips MyBase.Initialize and takes all its state through
    ''' InitializeMeFrom.
    ''' </summary>
    Public Sub New(ByVal value As cConnectionPipeCirclePlate)
        MyBase.New(False)
        InitializeMeFrom(value)
    End Sub

    ''' <summary>
    ''' The base fields are copied first. The six dimension fields are then copied only when inValue
    ''' is a cConnectionPipeCirclePlate; in every other case, including Nothing or another model
    ''' type, the defaults below are applied instead.
    ''' </summary>
    Protected Overrides Sub InitializeMeFrom(ByVal inValue As cModelBase)
        MyBase.InitializeMeFrom(inValue)

        Dim DoInit As Boolean = True
        If Not inValue Is Nothing Then
            Dim cc As cConnectionPipeCirclePlate = TryCast(inValue, cConnectionPipeCirclePlate)
            If Not cc Is Nothing Then
                DoInit = False

                m_PlateRadius = cc.m_PlateRadius
                m_PlateThickness = cc.m_PlateThickness
                m_PipeDia = cc.m_PipeDia
                m_PipeLen = cc.m_PipeLen
                m_PipeThickness = cc.m_PipeThickness
                m_Angle = cc.m_Angle
            End If
        End If

        ' Defaults scale with xApp.ApproxLFactor. With a factor of 1 they are a plate radius of
        ' 12, a plate thickness of 1.6, a diameter of 12 and a wall of 0.4, which meet every
        ' setter limit: 24 ≥ 12, 3.2 ≤ 12, and 0.8 < 12 < 24.
        If DoInit Then
            Name = eComponentConnections.ConnectionPipeCirclePlate.ToString
            m_Image = eComponentConnections.ConnectionPipeCirclePlate.ToString

            m_PlateRadius = 12 * xApp.ApproxLFactor
            m_PlateThickness = 1.6 * xApp.ApproxLFactor
            m_PipeDia = 12 * xApp.ApproxLFactor
            m_PipeLen = 12 * xApp.ApproxLFactor
            m_PipeThickness = 0.4 * xApp.ApproxLFactor

            ' 90 degrees lies outside the 10–80 and 100–170 bands, so the length check in the
            ' setters does not constrain the default.
            m_Angle = 90

            ' Both end-thickening defaults are twice the pipe wall, so a wall of 0.4 gives 0.8 for
            ' each.
            m_EndThickness = 2 * m_PipeThickness
            m_ThickenedLength = 2 * m_PipeThickness

            ' The default mesh size along the length is a tenth of the pipe length, which matches
            ' the grid description of MeshSizeLong.
            m_MeshSizeLong = m_PipeLen * 0.1

            m_Category = eComponentCategories.Connections
        End If
    End Sub

    ''' <summary>
    ''' Returns a new instance built by the copy constructor, so the copy goes through
    ''' InitializeMeFrom.
    ''' </summary>
    Public Overrides Function Clone() As cModelBase
        Return New cConnectionPipeCirclePlate(Me)
    End Function

    Private m_PlateRadius As Double
    <Browsable(False)>
    Public Property PlateRadius As Double
        Get
            Return m_PlateRadius
        End Get
        Set(ByVal value As Double)
            ' Accepts only a radius whose diameter is at least the pipe diameter. With PipeDia 12,
            ' a radius of 6 is stored and 5.9 is ignored.
            If value * 2.0 >= m_PipeDia Then m_PlateRadius = value
        End Set
    End Property

    Private m_PlateThickness As Double
    <Browsable(False)>
    Public Property PlateThickness As Double
        Get
            Return m_PlateThickness
        End Get
        Set(ByVal value As Double)
            ' The plate thickness is capped at half the pipe diameter. With PipeDia 12, 6 is
            ' stored and 6.1 is ignored. A later change to PipeDia does not recheck this value.
            If value * 2.0 <= m_PipeDia Then m_PlateThickness = value
        End Set
    End Property

    Private m_PipeDia As Double
    <Browsable(False)>
    Public Property PipeDia As Double
        Get
            Return m_PipeDia
        End Get
        Set(ByVal value As Double)
            ' A new diameter must be below the plate diameter and above twice the wall. With
            ' PlateRadius 12 and PipeThickness 0.4 it must lie strictly between 0.8 and 24; a
            ' rejected value leaves the old diameter.
            If value < m_PlateRadius * 2.0# AndAlso value > m_PipeThickness * 2.0# Then
                ' CInt rounds to the nearest whole degree. So 80.4 counts as 80 and falls in a
                ' checked band, while 80.6 counts as 81 and does not.
                Dim iAngDeg As Integer = CInt(m_Angle)
                Select Case iAngDeg
                    Case 10 To 80, 100 To 170
                        ' dR is half the new diameter over the tangent of the angle, and the
                        ' current length must exceed 1.2 × dR. At 45 degrees a diameter of 12
                        ' gives a dR of 6, so the length must exceed 7.2.
                        Dim dR As Double = value * 0.5 / Math.Tan(xApp.DegToRad(iAngDeg))
                        If m_PipeLen > 1.2 * dR Then m_PipeDia = value
                    Case Else
                        m_PipeDia = value
                End Select
            End If
        End Set
    End Property

    Private m_PipeLen As Double
    <Browsable(False)>
    Public Property PipeLen As Double
        Get
            Return m_PipeLen
        End Get
        Set(ByVal value As Double)
            ' Only angles that round into 10–80 or 100–170 constrain the length. Near 90 degrees
            ' any value is stored, including zero or a negative one.
            Dim iAngDeg As Integer = CInt(m_Angle)
            Dim dR As Double = 0
            Select Case iAngDeg
                Case 10 To 80, 100 To 170
                    ' Here the tangent uses the unrounded stored angle. At 60 degrees with a
                    ' diameter of 12, dR is about 3.46, so the length must exceed about 4.16.
                    dR = m_PipeDia * 0.5 / Math.Tan(xApp.DegToRad(m_Angle))
                    If value > 1.2 * dR Then m_PipeLen = value
                Case Else
                    m_PipeLen = value
            End Select
        End Set
    End Property

    Private m_PipeThickness As Double
    <Browsable(False)>
    Public Property PipeThickness As Double
        Get
            Return m_PipeThickness
        End Get
        Set(ByVal value As Double)
            ' The wall must be strictly under half the pipe diameter. With PipeDia 12, 5.9 is
            ' stored and 6 is ignored.
            If value * 2 < m_PipeDia Then m_PipeThickness = value
        End Set
    End Property

    Private m_Angle As Double
    <Browsable(False)>
    Public Property Angle As Double
        Get
            Return m_Angle
        End Get
        Set(ByVal value As Double)
            ' Angles outside 30–150 degrees are ignored. Inside that range, the band check uses
            ' the new angle with the current diameter and length. At 30 degrees with a diameter of
            ' 12, dR is about 10.39, so the pipe must be longer than about 12.47 before the angle
            ' can be moved there.
            If value >= 30.0# And value <= 150.0# Then
                Dim iAngDeg As Integer = CInt(value)
                Select Case iAngDeg
                    Case 10 To 80, 100 To 170
                        Dim dR As Double = m_PipeDia * 0.5 / Math.Tan(xApp.DegToRad(iAngDeg))
                        If m_PipeLen > 1.2 * dR Then m_Angle = value
                    Case Else
                        m_Angle = value
                End Select
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reads in the order WriteSelf writes: start tag, version, base data, own fields, end tag.
    ''' </summary>
    Protected Overrides Sub ReadSelf(ByVal stream As IStreamRead)
        If stream Is Nothing Then Throw New cException(cException.eType.IsNothing)

        With stream
            .ReadStart()

            Dim classVersion As Integer
            .Read("s_ClassVersion", classVersion)
            ' A zero, negative or newer-than-known version raises InvalidFormat before any base or
            ' own data is read.
            If classVersion <= 0 OrElse classVersion > s_ClassVersion Then
                Throw New cException(cException.eType.InvalidFormat)
            Else
                If classVersion <= 2 Then
                    MyBase.ReadSelf(stream)
                    ' Version 1 streams stop after the base data, so the six dimension fields keep
                    ' the values the instance held before reading. Fields read here go straight
                    ' into the members without passing the property setters' limits.
                    If classVersion >= 2 Then
                        .Read("PlateRadius", m_PlateRadius) : .Read("PlateThickness", m_PlateThickness) : .Read("PipeDia", m_PipeDia) : .Read("PipeLen", m_PipeLen)
                        .Read("PipeThickness", m_PipeThickness) : .Read("Angle", m_Angle)
                    End If
                Else
                    Throw New cException(cException.eType.InvalidFormat)
                End If
            End If

            .ReadEnd()
        End With
    End Sub

    ''' <summary>
    ''' The start tag is the runtime type name and the version written is always the current
    ''' s_ClassVersion. So every stream written here carries the six dimension fields after the base
    ''' data.
    ''' </summary>
    Protected Overrides Sub WriteSelf(ByVal stream As IStreamWrite)
        If stream Is Nothing Then Throw New cException(cException.eType.IsNothing)
        With stream
            .WriteStart(Me.GetType.ToString)
            .Write("s_ClassVersion", s_ClassVersion)

            MyBase.WriteSelf(stream)
            .Write("PlateRadius", m_PlateRadius) : .Write("PlateThickness", m_PlateThickness) : .Write("PipeDia", m_PipeDia) : .Write("PipeLen", m_PipeLen)
            .Write("PipeThickness", m_PipeThickness) : .Write("Angle", m_Angle)

            .WriteEnd()
        End With
    End Sub


    ''' <summary>
    ''' Builds the component mesh in local coordinates from the current fields. The angle is first
    ''' clamped into 20–160 degrees, and the clamp overwrites the stored field. This matters for
    ''' values that arrived through ReadSelf or InitializeMeFrom, which skip the 30–150 check of the
    ''' Angle setter. The plate ring, the optional cap and the cut pipe are added to one collection
    ''' in that order.
    ''' </summary>
    Protected Overrides Function GetLocalMesh() As cGMEntities
        Dim mAll As New cGMEntities
        Dim mm As cGMEntities
        Dim iNRad As Integer
        Dim iNLen As Integer
        Dim iNRadL As Integer
        Dim rad As Double
        Dim rPlate As Double
        Dim ro As Double
        Dim rOut As Double
        Dim rIn As Double
        Dim rMin As Double
        Dim extF As Double

        'Angle
        If m_Angle < 20 Then m_Angle = 20
        If m_Angle > 160 Then m_Angle = 160
        Dim bIsClose As Boolean = False
        Dim DegAng As Double = m_Angle

        ' Obtuse angles are meshed as their acute supplement and mirrored at the end. For example,
        ' 120 becomes a DegAng of 60 with bIsClose set, while 90 and below stay as they are.
        If m_Angle > 90 Then
            DegAng = 180 - m_Angle
            bIsClose = True
        End If

        ' iNLen counts divisions along the pipe from m_MeshSizeLong, with 1 and 100000 passed as
        ' limits. iNRad counts divisions around the circumference from the diameter and
        ' m_NumMeshRadial.
        iNLen = xMeshing.GetLinearMeshNumber(m_PipeLen, m_MeshSizeLong, 1, 100000)
        iNRad = xMeshing.GetAngularMeshNumber(m_PipeDia, m_NumMeshRadial)
        ' The plate ring width is the plate radius minus the pipe radius, for example 12 − 6 = 6.
        ' It is measured from the circular pipe, not from the widened rOut.
        iNRadL = xMeshing.GetLinearMeshNumber(m_PlateRadius - m_PipeDia * 0.5, m_MeshSizeLong, 1, 100000)

        ' extF = 1/Sin(DegAng); conPI180 is degrees per radian. The long semi-axis of the
        ' hole is ro × extF. Example: DegAng 60 gives extF of about 1.155, so D = 12 gives ro = 6
        ' and rOut of about 6.93. At 90 degrees extF is exactly 1.
        extF = 1.0# / Math.Cos((90.0# - DegAng) / xMeshing.conPI180)
        ro = m_PipeDia / 2.0#
        rOut = ro * extF
        ' rMin is the plate radius unless that is not more than 10% beyond rOut. With rOut about
        ' 6.93 the floor is about 7.62, so a plate radius of 12 is used as is; a plate radius of 7
        ' makes rMin 7.62 while rPlate stays 7.
        If m_PlateRadius > 1.1 * rOut Then
            rMin = m_PlateRadius
        Else
            rMin = 1.1 * rOut
        End If
        rIn = ro
        rPlate = m_PlateRadius


        ' The hole is passed with rOut and rIn, so it widens along only one direction as the angle
        ' moves away from 90 degrees.
        mm = xMeshing.MeshEllipseWithEllipseHole(rOut, rIn, rMin, rPlate, iNRad, iNRadL, m_PlateThickness, False)
        mAll.Add(mm)

        ' close outside pipe end and plate hole in case skew is applied
        If m_CloseHole Then
            ' When m_CloseHole is set, a disc with the pipe radius covers the hole. It is
            ' stretched along x by the same extF that widened the hole, and it is left unscaled at
            ' 90 degrees.
            mm = xMeshing.MeshCircleInQuads(ro, iNRad, m_PlateThickness)
            If extF <> 1.0# Then
                mm.Scale(extF, 1.0#, 1.0#)
            End If
            mAll.Add(mm)
        End If

        ' The y rotation angle is the supplement of DegAng, converted to radians by dividing by
        ' conPI180. A DegAng of 60 gives a 120 degree turn.
        rad = 180.0# - DegAng
        rad = rad / xMeshing.conPI180
        ' The value 90 − DegAng passed here is 0 at a right angle and 30 for a DegAng of 60. The
        ' last two arguments are 0 and 360.
        mm = xMeshing.MeshPipeCutOnRightEnd(ro, m_PipeLen, 90.0# - DegAng, iNRad, iNLen, m_PipeThickness, False, 0.0#, 360.0#)
        ' The pipe is shifted by −PipeLen along x before rotating, so both rotations turn it about
        ' the point that was at x = PipeLen.
        mm.Move(-m_PipeLen, 0.0#, 0.0#)
        ' Rotate takes a cosine and a sine, so cos 0 and sin 1 give a quarter turn about x.
        mm.Rotate(eAxisDirections.x, 0.0#, 1.0#)
        mm.Rotate(eAxisDirections.y, Math.Cos(rad), Math.Sin(rad))

        mAll.Add(mm)
        ' A cosine of −1 and a sine of 0 give half a turn about z. For obtuse angles this turns
        ' everything collected so far, plate and cap included.
        If bIsClose Then
            mAll.Rotate(eAxisDirections.z, Math.Cos(Math.PI), Math.Sin(Math.PI))
        End If

        Return mAll
    End Function


    ''' ------------------------------------------------------------------------------------------------
    ''' -------------------------- Sub property object classes Begin -----------------------------------
    ''' ------------------------------------------------------------------------------------------------

    ' ----------------------------------------------------------
    ' Overrides the Browsable Property from base class
    ' ----------------------------------------------------------
    <Browsable(False)>
    Public Overrides Property SubPropertyObjects As List(Of cSubProperyObject)
        Get
            ' A new list holding the single Properties tab is built on every read. Assigned values
            ' are ignored, so the tab set can't be replaced from outside.
            Dim lst As New List(Of cSubProperyObject) From {
                New cTabProperties(Me, "Properties")
            }
            Return lst
        End Get
        Set(ByVal Value As List(Of cSubProperyObject))
        End Set
    End Property

    '=== Local Classes
    '=== Tab GeneralProperties ==================================================
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase

        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub

        ''' <summary>
        ''' Each of these attribute subclasses differs from its base only by reporting this
        ''' component type through MyType.
        ''' </summary>
        Protected Overrides ReadOnly Property MyType() As Type
            Get
                Return GetType(cConnectionPipeCirclePlate)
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
                Return GetType(cConnectionPipeCirclePlate)
            End Get
        End Property

        ''' <summary>
        ''' Passes the category text together with this type's full name to cI18N.GT and returns the
        ''' result.
        ''' </summary>
        Public ReadOnly Property Description As String
            Get
                Return cI18N.GT(MyBase.Category, MyType.FullName)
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
                Return GetType(cConnectionPipeCirclePlate)
            End Get
        End Property
    End Class

    'this handles how objects are written to the table form defs
    Public Class cUserTableAttribute
        Inherits cUserTableAttributeBase

        Public Sub New(DefaultUserFieldName As String, ShowField As Boolean, Optional RepeatFieldAtTableBreaks As Boolean = False)
            MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
        End Sub

        Protected Overrides ReadOnly Property MyType() As Type
            Get
                Return GetType(cConnectionPipeCirclePlate)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The type converter orders the grid rows by the list in the nested PropertyNameSorter.
    ''' </summary>
    <System.ComponentModel.TypeConverter(GetType(cTabProperties.PropertyNameSorter))>
    Private Class cTabProperties
        Inherits cSubProperyObjectPiping

        Private _Parent As cConnectionPipeCirclePlate
        <Browsable(False)>
        Public Property Parent() As cConnectionPipeCirclePlate
            Get
                Return _Parent
            End Get
            Set(ByVal value As cConnectionPipeCirclePlate)
                _Parent = value
            End Set
        End Property

        Public Sub New(ByVal inObj As cConnectionPipeCirclePlate, ByVal inCap As String)
            Parent = inObj
            Caption = inCap
            ' Parent must be set before this call, because UpdateBrowsableProperties reads
            ' HaveEndThickining through Parent.
            UpdateBrowsableProperties()
        End Sub

        ''' <summary>
        ''' Inside cTabProperties, cDisplayName resolves to this nested attribute, because the
        ''' nearer nested type wins name lookup. cCategory and cDescription still resolve to the
        ''' outer class's attributes.
        ''' </summary>
        Public Class cDisplayNameAttribute
            Inherits cDisplayNameAttributeBase

            Public Sub New(ByVal DisplayText As String)
                MyBase.New(DisplayText)
            End Sub

            Protected Overrides ReadOnly Property MyType() As Type
                Get
                    Return GetType(cConnectionPipeCirclePlate.cTabProperties)
                End Get
            End Property
        End Class
        Public Class PropertyNameSorter
            Inherits cPropertyNameSorterBase

            Public Sub New()
                ' Dimensions come first, then meshing options, then the end-thickening fields.
                ' Name is not in the list.
                SortOrder = {
                    GetPropertyName(Function(obj As cTabProperties) obj.PlateRadius),
                    GetPropertyName(Function(obj As cTabProperties) obj.PlateThickness),
                    GetPropertyName(Function(obj As cTabProperties) obj.PipeDia),
                    GetPropertyName(Function(obj As cTabProperties) obj.PipeLen),
                    GetPropertyName(Function(obj As cTabProperties) obj.PipeThickness),
                    GetPropertyName(Function(obj As cTabProperties) obj.Angle),
                    GetPropertyName(Function(obj As cTabProperties) obj.NumMeshRadial),
                    GetPropertyName(Function(obj As cTabProperties) obj.MeshSizeLong),
                    GetPropertyName(Function(obj As cTabProperties) obj.HaveEndThickining),
                    GetPropertyName(Function(obj As cTabProperties) obj.EndThickness),
                    GetPropertyName(Function(obj As cTabProperties) obj.ThickenedLength)
                }
            End Sub
        End Class


        <Browsable(True), [ReadOnly](False)>
        <cCategory(CategoryGeneral)>
        <cDisplayName("Name")>
        <cDescription("Name to identify the component in the sub model.")>
        Public Overrides Property Name As String
            Get
                Return Parent.Name
            End Get
            Set(ByVal Value As String)
                Parent.Name = Value
            End Set
        End Property
        ''' <summary>
        ''' Returning False from a ShouldSerialize method tells the property grid that the value is
        ''' not to be persisted and is not to be shown as changed. Every property of this tab does
        ''' the same.
        ''' </summary>
        Private Function ShouldSerializeName() As Boolean
            Return False
        End Function


        <Browsable(True), [ReadOnly](False)>
        <cCategory(CategoryDimensions)>
        <cDisplayName("Plate Radius, R")>
        <cDescription("Radius of the plate.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
        Public Property PlateRadius As Double
            Get
                Return Parent.PlateRadius
            End Get
            Set(ByVal Value As Double)
                Parent.PlateRadius = Value
            End Set
        End Property
        Private Function ShouldSerializePlateRadius() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False)>
        <cCategory(CategoryDimensions)>
        <cDisplayName("Plate Thickness")>
        <cDescription("Thickness of the plate.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
        Public Property PlateThickness As Double
            Get
                Return Parent.PlateThickness
            End Get
            Set(ByVal Value As Double)
                Parent.PlateThickness = Value
            End Set
        End Property
        Private Function ShouldSerializePlateThickness() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False)>
        <cCategory(CategoryDimensions)>
        <cDisplayName("Pipe Diameter, D")>
        <cDescription("Diameter of the pipe. Limited by the pipe thickness.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
        Public Property PipeDia As Double
            Get
                Return Parent.PipeDia
            End Get
            Set(ByVal Value As Double)
                Parent.PipeDia = Value
            End Set
        End Property
        Private Function ShouldSerializePipeDia() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False)>
        <cCategory(CategoryDimensions)>
        <cDisplayName("Pipe Length, L")>
        <cDescription("Length of the pipe.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
        Public Property PipeLen As Double
            Get
                Return Parent.PipeLen
            End Get
            Set(ByVal Value As Double)
                Parent.PipeLen = Value
            End Set
        End Property
        Private Function ShouldSerializePipeLen() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False)>
        <cCategory(CategoryDimensions)>
        <cDisplayName("Pipe Thickness")>
        <cDescription("Thickness of the pipe. Limited by the diameter.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
        Public Property PipeThickness As Double
            Get
                Return Parent.PipeThickness
            End Get
            Set(ByVal Value As Double)
                Parent.PipeThickness = Value
            End Set
        End Property
        Private Function ShouldSerializePipeThickness() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False)>
        <cCategory(CategoryDimensions)>
        <cDisplayName("Angle, T")>
        <cDescription("Angle between the pipe and the plate.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
        <cUnit(cDisplayUnit.eType.Angle)>
        Public Property Angle As Double
            Get
                Return Parent.Angle
            End Get
            Set(ByVal Value As Double)
                Parent.Angle = Value
            End Set
        End Property
        Private Function ShouldSerializeAngle() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False)>
        <cCategory(CategoryMeshingOptions)>
        <cDisplayName("Number of Radial Meshes")>
        <cDescription("Number of radial meshes. Must be at least 4 but not more than 64.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
        Public Property NumMeshRadial As Integer
            Get
                Return Parent.NumMeshRadial
            End Get
            Set(ByVal Value As Integer)
                Parent.NumMeshRadial = Value
            End Set
        End Property
        Private Function ShouldSerializeNumMeshRadial() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False)>
        <cCategory(CategoryMeshingOptions)>
        <cDisplayName("Mesh Size Along Length")>
        <cDescription("Mesh size along length. Default is 10% of pipe length, L.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
        Public Property MeshSizeLong As Double
            Get
                Return Parent.MeshSizeLong
            End Get
            Set(ByVal Value As Double)
                Parent.MeshSizeLong = Value
            End Set
        End Property
        Private Function ShouldSerializeMeshSizeLong() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' This property is hidden by its attribute. UpdateBrowsableProperties switches only
        ''' EndThickness and ThickenedLength, not this flag.
        ''' </summary>
        <Browsable(False), [ReadOnly](False)>
        <cCategory(CategoryMeshingOptions)>
        <cDisplayName("Has End Thickening")>
        <cDescription("Has end thickening.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <System.ComponentModel.TypeConverter(GetType(cYesNoTypeConverter))>
        <cUnit(cDisplayUnit.eType.Boolean)>
        Public Property HaveEndThickining As Boolean
            Get
                Return Parent.HaveEndThickining
            End Get
            Set(ByVal Value As Boolean)
                Parent.HaveEndThickining = Value
            End Set
        End Property
        Private Function ShouldSerializeHaveEndThickining() As Boolean
            Return False
        End Function

        <Browsable(False), [ReadOnly](False)>
        <cCategory(CategoryMeshingOptions)>
        <cDisplayName("End Thickness")>
        <cDescription("End thickness.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
        Public Property EndThickness As Double
            Get
                Return Parent.EndThickness
            End Get
            Set(ByVal Value As Double)
                Parent.EndThickness = Value
            End Set
        End Property
        Private Function ShouldSerializeEndThickness() As Boolean
            Return False
        End Function

        <Browsable(False), [ReadOnly](False)>
        <cCategory(CategoryMeshingOptions)>
        <cDisplayName("Thickened Length")>
        <cDescription("Thickened length.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
        Public Property ThickenedLength As Double
            Get
                Return Parent.ThickenedLength
            End Get
            Set(ByVal Value As Double)
                Parent.ThickenedLength = Value
            End Set
        End Property
        Private Function ShouldSerializeThickenedLength() As Boolean
            Return False
        End Function


        ''' <summary>
        ''' Because the constructor calls this method, the two end-thickening rows start out shown
        ''' or hidden according to the parent's flag when the tab is built.
        ''' </summary>
        Friend Overrides Sub UpdateBrowsableProperties()
            MyBase.UpdateBrowsableProperties()

            If HaveEndThickining Then
                SetBrowsable("EndThickness", True)
                SetBrowsable("ThickenedLength", True)
            Else
                SetBrowsable("EndThickness", False)
                SetBrowsable("ThickenedLength", False)
            End If
        End Sub

        '=== End Tab GeneralProperties ==================================================

    End Class

    ''' -----------------------------------------------------------------------------------------
    ''' -------------------------- Sub property object classes End ------------------------------
    ''' -----------------------------------------------------------------------------------------

End Class

''' ----------------------------------------------------------------------------------------
''' --------------------------- cConnectionPipeCirclePlate end ---------------------------
''' ----------------------------------------------------------------------------------------
