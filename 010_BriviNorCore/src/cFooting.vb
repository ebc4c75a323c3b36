' Models a single rectangular footing defined by plan lengths, a thickness, a centre point and two
' soil subgrade moduli, one vertical and one horizontal. From these values it builds a display
' mesh and, for the analysis model, a 6 by 6 grid of spring-supported shell areas, four corner
' restraints and two short crossing frames, all placed around X0, Y0, Z0. ReadSelf and WriteSelf
' handle the base data followed by VKs and HKs under class version 2, and version 1 streams carry
' no moduli. The nested cTabProperties shows the geometry and moduli in a property grid by reading
' and writing straight through to its parent footing. The nested attribute subclasses tie their
' text lookup to either cFooting or cTabProperties.
Option Explicit On
Option Strict On

Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.CSINAUtil
Imports ZENLELIX.NAUtil.Common
Imports ZENLELIX.NAUtil.Gr3D

Imports System
Imports System.Collections.Generic
Imports System.ComponentModel

Imports System.Linq.Expressions
Imports System.Drawing.Design

''' <summary>
''' Represents a simple single footing on a pier cap.
''' </summary>
''' <remarks></remarks>
<TypeConverter(GetType(cFooting.PropertyNameSorter))> _
<cClassIDAttribute("7e0dc08d-96f4-410a-b12b-1472145c9fb7")> _
Public Class cFooting
    Inherits cFoundation

#Region " Footing Class Versioning Information "

    '   Version  1   Initial Revision
    '   Version  2   Soil springs VKs and HKs after the base data

    Private Const s_ClassVersion As Integer = 2

#End Region

#Region " cFooting Constructors "

    ''' <summary>
    ''' Runs the Boolean overload with True, so a plain new footing always goes through Initialize.
    ''' </summary>
    Public Sub New()
        Me.New(True)
    End Sub

    ''' <summary>
    ''' The base is built with False so it skips its own setup, and Initialize runs here only on
    ''' request; callers that fill the object straight afterwards, such as deserialization, can pass
    ''' False.
    ''' </summary>
    Public Sub New(ByVal DoInitialize As Boolean)
        MyBase.New(False)
        If DoInitialize Then _
            Initialize()
    End Sub

    ''' <summary>
    ''' Used by Clone, with the base again built without initialization so that InitializeMeFrom
    ''' supplies every value from the source.
    ''' </summary>
    Sub New(ByVal value As cFooting)
        MyBase.New(False)
        Me.InitializeMeFrom(value)
    End Sub

    ''' <summary>
    ''' Sets only the name and the centre point, and marks the foundation type through the
    ''' FootingType property; lengths, thickness and soil moduli are not assigned by this
    ''' constructor.
    ''' </summary>
    Public Sub New(inName As String,
                   inX0 As Double,
                   inY0 As Double,
                   inZ0 As Double)
        Me.Name = inName
        m_X0 = inX0
        m_Y0 = inY0
        m_Z0 = inZ0
        FootingType = ePierFoundationTypes.Footing
    End Sub

    ''' <summary>
    ''' Assigns geometry and location directly to the fields; VKs and HKs are not set here and keep
    ''' their field values.
    ''' </summary>
    Public Sub New(inName As String,
                   inLengthX As Double,
                   inLengthY As Double,
                   inThickness As Double,
                   inX0 As Double,
                   inY0 As Double,
                   inZ0 As Double)
        Me.Name = inName

        m_LengthLx = inLengthX
        m_LengthLy = inLengthY
        m_Thickness = inThickness

        m_X0 = inX0
        m_Y0 = inY0
        m_Z0 = inZ0

        m_FootingType = ePierFoundationTypes.Footing
    End Sub

    ''' <summary>
    ''' The base copies the shared data (geometry, location and so on) first. When the source is a
    ''' cFooting only the two soil moduli are copied here. A null source, or one of another
    ''' foundation type, falls through to the defaults, which also overwrite any lengths and
    ''' thickness the base copy brought over.
    ''' </summary>
    Protected Overrides Sub InitializeMeFrom(inValue As cModelBase)
        MyBase.InitializeMeFrom(inValue)

        Dim bNeedsDefault As Boolean = True
        If inValue IsNot Nothing Then
            Dim valFooting As cFooting = TryCast(inValue, cFooting)
            If valFooting IsNot Nothing Then
                'Copy local peroperties.
                bNeedsDefault = False
                m_VKs = valFooting.m_VKs
                m_HKs = valFooting.m_HKs
            End If
        End If

        If bNeedsDefault Then
            m_FootingType = ePierFoundationTypes.Footing
            InitializeDefaultValues()
            Me.ImageName = "Footing_Single"
        End If
    End Sub

    ''' <summary>
    ''' Set default data values
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeDefaultValues()
        ' Each default is a fixed number scaled by these application factors; the soil moduli use
        ' the force factor divided by the force-length factor.
        Dim dFactor As Double = xApp.GetLengthFactor()
        Dim dKfactor As Double = xApp.GetForceLengthFactor()
        Dim dForce As Double = xApp.GetForceFactor()

        ' Unitless and inch databases get 402 as the base number, and millimetre, centimetre and
        ' metre databases get 10, each times dFactor. Any other length unit matches neither case,
        ' so lengths and thickness stay as they were.
        Select Case ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit
            Case Is = eLengthUnitType.eLum_unitless,
                      eLengthUnitType.eLum_Inches
                m_LengthLx = 402 * dFactor
                m_LengthLy = 402 * dFactor
                m_Thickness = 402 * dFactor

            Case Is = eLengthUnitType.eLum_Millimeters,
                      eLengthUnitType.eLum_Centimeters,
                      eLengthUnitType.eLum_Meters
                m_LengthLx = 10 * dFactor
                m_LengthLy = 10 * dFactor
                m_Thickness = 10 * dFactor
        End Select

        ' The vertical default is twice the horizontal one (4000 against 2000) under the same
        ' scaling, for example 4000 and 2000 when dForce / dKfactor is 1.
        m_VKs = 4000 * dForce / dKfactor
        m_HKs = 2000 * dForce / dKfactor

    End Sub


#End Region

#Region " Real Class Implemenation - Auto-generated Members "

    ''' <summary>
    ''' Creates a new <see cref="cFooting"/> object and initialize its data to the same
    ''' values as this <see cref="cFooting"/>.
    ''' </summary>
    ''' <returns>new <see cref="cFooting"/></returns>
    ''' <remarks></remarks>
    Public Overrides Function Clone() As cModelBase
        ' Goes through the copy constructor, so the clone gets base data plus VKs and HKs.
        Return New cFooting(Me)
    End Function

#End Region

#Region " cFooting Class Specific Methods "
    ''' <summary>
    ''' Soil vertical modulus of subgrade reaction of the footing. 
    ''' </summary>
    ''' <remarks>Default value of 4000 psi translates to a particular displayed value in current units.</remarks>
    <Browsable(False)>
    Public Property VKs As Double
        Get
            Return m_VKs
        End Get
        Set(value As Double)
            ' Stored without checks; GetShellObjects uses this value as the bottom spring of every
            ' shell area.
            m_VKs = value
        End Set
    End Property
    ''' <summary>
    ''' Soil horizontal modulus of subgrade reaction of the footing. 
    ''' </summary>
    ''' <remarks>Default value of 2000 psi translates to a particular displayed value in current units.</remarks>
    <Browsable(False)>
    Public Property HKs As Double
        Get
            Return m_HKs
        End Get
        Set(value As Double)
            ' Stored without checks; GetShellObjects applies it only on the outer edges of the
            ' perimeter shell areas.
            m_HKs = value
        End Set
    End Property

#End Region

#Region " Read / Write Self "

    Protected Overrides Sub ReadSelf(ByVal stream As IStreamRead)
        '   Validate parameter
        If stream Is Nothing Then _
                Throw New cException(cException.eType.eStreamNull)

        With stream
            '   Always start by writing our '_ClassVersion'
            .ReadStart()

            Dim lClassVersion As Integer

            ' The version number is read first because it decides which fields follow in the
            ' stream.
            .Read("s_ClassVersion", lClassVersion)

            ' Accepts versions 1 to s_ClassVersion only; zero, negative or newer versions throw
            ' before any data is read.
            If lClassVersion <= 0 OrElse lClassVersion > s_ClassVersion Then _
                Throw New cException(cException.eType.eSerialization)

            ' With s_ClassVersion at 2, the check above already limits the version to 1 or 2, so
            ' every version that gets this far takes this branch.
            If lClassVersion <= 2 Then
                MyBase.ReadSelf(stream)
                ' Version 1 streams hold no spring values, so VKs and HKs keep whatever the object
                ' held before the read.
                If lClassVersion >= 2 Then
                    .Read("VKs", m_VKs)
                    .Read("HKs", m_HKs)
                End If
            Else
                Throw New cException(cException.eType.eSerialization)
            End If

            ' Closes the block opened by ReadStart, which keeps the stream in step for whatever
            ' object is read next.
            .ReadEnd()
        End With

    End Sub

    Protected Overrides Sub WriteSelf(ByVal stream As IStreamWrite)
        '   Validate parameter
        If stream Is Nothing Then _
                Throw New cException(cException.eType.eStreamNull)

        'Always write the object type and version number first
        stream.WriteStart(Me.GetType().ToString)
        ' WriteSelf must mirror ReadSelf exactly: version, then base data, then VKs and HKs, in
        ' that order, or older readers and this reader would misalign.
        stream.Write("s_ClassVersion", s_ClassVersion)

        With stream
            ' Base data is written inside this class's start/end block, matching ReadSelf, which
            ' reads the base between its own ReadStart and ReadEnd.
            MyBase.WriteSelf(stream)
            .Write("VKs", m_VKs)
            .Write("HKs", m_HKs)
            .WriteEnd()
        End With

    End Sub

#End Region

#Region " Geometry Declarations "
    ''' <summary>
    ''' AR or FSM obtained by "Combine Area" command of footing with undeformed mesh.
    ''' </summary>
    ''' <param name="inDS"><see cref="cDisplaySettings"/>Display Settings</param>
    ''' <returns>A <see cref="cGMEntities">3D geometry entity</see> containing the footing.</returns>
    ''' <remarks>Currently only produces a rectangular footing.</remarks>
    Public Overrides Function GetGeometicMesh(inDS As cDisplaySettings) As cGMEntities
        '   Set the parent type for the mesh pref directives
        inDS.MeshPrefs.ParentType = "Deck"

        Dim oGm3d As New cGMEntities
        Dim dH As Double = m_Thickness

        ' Built in local coordinates from the origin, with a second point at a height equal to the
        ' thickness and an offset of minus half the thickness; how these arguments shape the plate
        ' is up to sPlateRectangle.
        Dim oRectangle As New sPlateRectangle(m_LengthLx, m_LengthLy, m_Thickness,
                                              New sPoint3D(0, 0, 0),
                                              New sPoint3D(0, 0, dH),
                                              -m_Thickness / 2.0)

        Dim oGm3dDeckSlab As cGMEntities = oRectangle.GetLocalMesh(inDS.MeshPrefs)
        ' Moves the mesh to the centre point with Z lowered by half the thickness, for example Z0
        ' = 100 and T = 10 give a move to Z = 95.
        oGm3dDeckSlab.Move(m_X0, m_Y0, m_Z0 - (m_Thickness / 2.0))

        ' The colour comes from the application display settings for the footing tag, not from the
        ' inDS argument.
        oGm3dDeckSlab.AssignColor(xApp.DisplaySettings.
                                  GetColorForObjectTag(Me, BridgeObjectDisplayTags.Footing))
        oGm3d.Add(oGm3dDeckSlab)

        Return oGm3d

    End Function

#End Region

#Region " SAP data structures "
    ''' <summary>
    ''' Plate elements for a footing
    ''' </summary>
    ''' <param name="inOpts"></param>
    ''' <param name="inMod"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetShellObjects(ByVal inOpts As sSAPMeshOptions, ByVal inMod As cSapModel) As cSapAreas
        ' The grid is fixed at 6 by 6, giving 36 areas, whatever the mesh options passed in.
        Dim oAreas As New cSapAreas
        'Mesh size in the horizontal plane
        Dim MeshCntPerFoot As Integer = 6
        Dim iMeshCnt As Integer = MeshCntPerFoot

        ' Areas are first laid out from 0 to Lx and 0 to Ly and later shifted by half the lengths
        ' and then by the centre point. For example Lx = 120 and X0 = 500 give dStepX = 20, and
        ' the column i = 1 ends up spanning X 440 to 460.
        Dim dStepX As Double = m_LengthLx / iMeshCnt
        Dim dStepY As Double = m_LengthLy / iMeshCnt

        For i As Integer = 1 To iMeshCnt
            Dim dX1 As Double = (i - 1) * dStepX
            Dim dX2 As Double = i * dStepX

            For j As Integer = 1 To iMeshCnt
                Dim dY1 As Double = (j - 1) * dStepY
                Dim dY2 As Double = j * dStepY

                Dim pts As New List(Of sPoint3D)
                ' An upper bound of 3 gives four entries, one thickness for each corner point, all
                ' equal to the footing thickness.
                Dim thk(3) As Double
                pts.Add(New sPoint3D(dX1, dY1, 0.0))
                pts.Add(New sPoint3D(dX2, dY1, 0.0))
                pts.Add(New sPoint3D(dX2, dY2, 0.0))
                pts.Add(New sPoint3D(dX1, dY2, 0.0))
                thk(0) = m_Thickness
                thk(1) = m_Thickness
                thk(2) = m_Thickness
                thk(3) = m_Thickness

                ' Corners run counter-clockwise in the plane z = 0, so after the moves every area
                ' lies in the plane Z0, the centre height, not the bottom face.
                Dim oArea As New cSapArea(pts, thk, "", eStandardMatUsage.PierFooting, "Footing")

                '   Bottom soil support  
                oArea.Spring.KBot = m_VKs

                '   Now for the sides.  KF1, KF2, KF3 and KF4 correspond to the 
                '   four local axes of the AREA object.
                If i = 1 Then
                    ' The low-X column gets a side spring on local face 4; the lines below do the
                    ' same for high X (KF2), low Y (KF1) and high Y (KF3). A corner area such as i
                    ' = 1, j = 1 gets two side springs (KF4 and KF1), and the 16 interior areas
                    ' get only KBot.
                    oArea.Spring.KF4 = m_HKs
                End If
                If i = iMeshCnt Then
                    oArea.Spring.KF2 = m_HKs
                End If
                If j = 1 Then
                    oArea.Spring.KF1 = m_HKs
                End If
                If j = iMeshCnt Then
                    oArea.Spring.KF3 = m_HKs
                End If

                '   Shift the footing so that its center lies at the local origin
                oArea.Move(-m_LengthLx / 2.0, -m_LengthLy / 2.0, 0.0)

                '   Now move the local origin into position
                oArea.Move(m_X0, m_Y0, m_Z0)

                '   Add it to the stage
                oArea.AddGroup(StageGroup.Name)

                '   Add it to this SapAreas object
                oAreas.Add(oArea)

            Next
        Next

        '   Return the AREAs
        Return oAreas
    End Function

    Public Overrides Function GetRestraints(ByVal inOpts As sSAPMeshOptions, ByVal inMod As cSapModel) As cSAPRestraints
        ' The four restraints sit on the outer corners of the shell grid, at X0 ± Lx/2, Y0 ± Ly/2
        ' and the shell plane Z0; what the flag values -1, -1, 0 mean is defined by cSAPRestraint.
        Dim oRs As New cSAPRestraints

        Dim dHalfLx As Double = m_LengthLx / 2.0
        Dim dHalfLy As Double = m_LengthLy / 2.0

        'Upstream-left
        oRs.Add(New cSAPRestraint(m_X0 - dHalfLx, m_Y0 - dHalfLy, m_Z0, -1, -1, 0))
        'Upstream right
        oRs.Add(New cSAPRestraint(m_X0 + dHalfLx, m_Y0 - dHalfLy, m_Z0, -1, -1, 0))
        'Downstream-right
        oRs.Add(New cSAPRestraint(m_X0 + dHalfLx, m_Y0 + dHalfLy, m_Z0, -1, -1, 0))
        'Downstream-left
        oRs.Add(New cSAPRestraint(m_X0 - dHalfLx, m_Y0 + dHalfLy, m_Z0, -1, -1, 0))

        Return oRs

    End Function

#End Region

    ''' <summary>
    ''' Using two FRAME elements to model cap beam torsional stiffness
    ''' </summary>
    ''' <param name="inOpts"></param>
    ''' <param name="inMod"></param>
    ''' <returns></returns>
    Public Overrides Function GetFrameObjects(ByVal inOpts As sSAPMeshOptions, ByVal inMod As cSapModel) As cSAPFrames
        ' Builds two short frames crossing at the footing centre, in the shell plane once moved.
        ' Each spans plus or minus half the length divided by 6, which is one shell grid step, so
        ' Ly = 120 gives a Y frame from -10 to +10, exactly one dStepY.
        Dim oFrames As New cSAPFrames

        'Frames that connected to the cap beam should be at the top of the footing since they represent torsional support
        'of the cap beam about its longitudinal axis
        Dim MeshCntPerFoot As Integer = 6
        Dim wp_halfLx As Double = m_LengthLx / 2.0
        Dim wp_halfLy As Double = m_LengthLy / 2.0
        ' Zero local Z puts both frames at Z0 after the move, in the same plane as the shell areas
        ' and restraints.
        Dim wp_z As Double = 0.0

        Dim fr As New cSAPFrame
        With fr
            .Name = Me.Name & "-Dummy"
            .Pt1 = New cSAPPoint(0.0, -wp_halfLy / MeshCntPerFoot, wp_z)
            .Pt2 = New cSAPPoint(0.0, +wp_halfLy / MeshCntPerFoot, wp_z)
            ' The first frame, along Y, gets a section of half the thickness on each side; the
            ' second frame, along X, uses the full thickness.
            .StartXs = New cFrameSection(Me.Name & "-Dummy", eStandardMatUsage.PileCap, m_Thickness / 2.0, m_Thickness / 2.0)
            .EndXs = .StartXs
            .FrameProp = inMod.GetFrameProperty(eStandardMatUsage.Piles, .StartXs, .EndXs)
            '   Add it to the stage
            .AddGroup(StageGroup.Name)
        End With
        'Global move to BBCB location
        fr.Move(Me.m_X0, Me.m_Y0, Me.m_Z0)
        ' Both frames receive the same name built from the footing name plus "-Dummy".
        oFrames.Add(fr)

        fr = New cSAPFrame
        With fr
            .Name = Me.Name & "-Dummy"
            .Pt1 = New cSAPPoint(-wp_halfLx / (MeshCntPerFoot), 0.0, wp_z)
            .Pt2 = New cSAPPoint(+wp_halfLx / (MeshCntPerFoot), 0.0, wp_z)
            .StartXs = New cFrameSection(Me.Name & "-Dummy", eStandardMatUsage.PileCap, m_Thickness, m_Thickness)
            .EndXs = .StartXs
            .FrameProp = inMod.GetFrameProperty(eStandardMatUsage.Piles, .StartXs, .EndXs)
            '   Add it to the stage
            .AddGroup(StageGroup.Name)
        End With

        'Global move to BBCB location
        fr.Move(Me.m_X0, Me.m_Y0, Me.m_Z0)
        oFrames.Add(fr)

        Return oFrames
    End Function

    ''' <summary>
    ''' Soil moduli kept in database units, written to the stream from class version 2 on and copied
    ''' by InitializeMeFrom.
    ''' </summary>
    Private m_VKs As Double
    Private m_HKs As Double

    ''' <summary>
    ''' Properties displayed under "FootingType" category
    ''' </summary>
    ''' <returns></returns>
    <Browsable(False)>
    Public Overrides Property SubPropertyObjects As List(Of cSubProperyObject)
        Get
            ' Each read builds a new cTabProperties bound to this footing, and the setter ignores
            ' any assigned list.
            Dim List As New List(Of cSubProperyObject) From {
                New cTabProperties(Me, "Properties")
                }
            Return List
        End Get
        Set(value As List(Of cSubProperyObject))
        End Set
    End Property
    Public Class PropertyNameSorter
        Inherits cPropertyNameSorterBase
        Sub New()
            ' An empty sort order leaves the sorting of this class's own properties to
            ' cPropertyNameSorterBase.
            SortOrder = Array.Empty(Of String)()
        End Sub
    End Class
    ''' <summary>
    ''' This and the following attribute subclasses differ from their bases only by reporting
    ''' cFooting as MyType, so the base classes resolve their text against this type.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase
        Sub New(Description As String)
            MyBase.New(Description)
        End Sub

        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cFooting)
            End Get
        End Property

    End Class
    Public Class cCategoryAttribute
        Inherits cCategoryAttributeBase
        Sub New(CategoryData As String)
            MyBase.New(CategoryData)
        End Sub
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cFooting)
            End Get
        End Property
        Public ReadOnly Property Description As String
            Get
                ' Passes the category text and the full name of MyType to cI18N.GT and returns its
                ' result.
                Return cI18N.GT(Category, Me.MyType.FullName)
            End Get
        End Property
    End Class
    Public Class cDisplayNameAttribute
        Inherits cDisplayNameAttributeBase
        Sub New(DisplayText As String)
            MyBase.New(DisplayText)
        End Sub

        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cFooting)
            End Get
        End Property
    End Class
    Public Class cUserTableAttribute
        Inherits cUserTableAttributeBase
        Sub New(DefaultUserFieldName As String,
                 ShowField As Boolean,
                 Optional RepeatFieldAtTableBreaks As Boolean = False)
            MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
        End Sub
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cFooting)
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Holds no values of its own; each grid property reads and writes the parent footing, so edits
    ''' take effect on the footing at once.
    ''' </summary>
    <TypeConverter(GetType(cTabProperties.PropertyNameSorter))>
    Private Class cTabProperties
        Inherits cSubProperyObject
        ''' <summary>
        ''' Each category string ends in a backslash and a number counting down from 9 for General
        ''' to 1 for DOF 6; handling of that suffix is left to the category attribute base.
        ''' </summary>
        Protected Const CategoryGeneral As String = "General\9"
        Protected Const CategoryGeometry As String = "Geometry\8"
        Protected Const CategorySoil As String = "Soil Stiffness\7"
        Protected Const CategoryDOF1 As String = "DOF 1\6"
        Protected Const CategoryDOF2 As String = "DOF 2\5"
        Protected Const CategoryDOF3 As String = "DOF 3\4"
        Protected Const CategoryDOF4 As String = "DOF 4\3"
        Protected Const CategoryDOF5 As String = "DOF 5\2"
        Protected Const CategoryDOF6 As String = "DOF 6\1"

        Private _Parent As cFooting
        <Browsable(False)>
        Public Property Parent() As cFooting
            Get
                Return _Parent
            End Get
            Set(value As cFooting)
                _Parent = value
            End Set
        End Property
        ''' <summary>
        ''' Parent must be set before UpdateBrowsableProperties, since the properties read through
        ''' it.
        ''' </summary>
        Sub New(inObj As cFooting, inCap As String)
            Parent = inObj
            Caption = inCap
            UpdateBrowsableProperties()
        End Sub
        ''' <summary>
        ''' Marked not browsable, so the colour stays hidden from the grid although it is first in
        ''' the sort order.
        ''' </summary>
        <Browsable(False)> <System.ComponentModel.ReadOnly(False)>
        <cCategoryAttribute(CategoryGeneral),
        cDisplayNameAttribute("Color"),
        cDescriptionAttribute("Display Color.")>
        Public Property DisplayColor() As System.Drawing.Color
            Get
                Return Parent.DisplayColor
            End Get
            Set(ByVal value As System.Drawing.Color)
                Parent.DisplayColor = value
            End Set
        End Property
        ''' <summary>
        ''' Returning False from a ShouldSerialize method tells the component model that the value
        ''' is never persisted by the designer, so the grid never shows it as changed from a
        ''' default; the same pattern repeats for each property below.
        ''' </summary>
        Private Function ShouldSerializeDisplayColor() As Boolean
            Return False
        End Function
        <Browsable(True)> <System.ComponentModel.ReadOnly(False)>
        <cCategoryAttribute(CategoryGeometry),
        cDisplayNameAttribute("Total Length, Ly"),
        cDescriptionAttribute("Total length of the footing along the bridge bent cap beam."),
        Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)),
            TypeConverter(GetType(cGlobalConverter))>
        Public Property TotalLength As Double
            Get
                ' The label says Ly, but the value is the parent's LengthLx, which the shell grid
                ' uses as its X extent.
                Return Parent.LengthLx
            End Get
            Set(value As Double)
                Parent.LengthLx = value
            End Set
        End Property
        Private Function ShouldSerializeTotalLength() As Boolean
            Return False
        End Function
        <Browsable(True)> <System.ComponentModel.ReadOnly(False)>
        <cCategoryAttribute(CategoryGeometry),
        cDisplayNameAttribute("Total Width, Lx"),
        cDescriptionAttribute("Total length of the footing transverse to the bridge bent cap beam."),
        Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)),
            TypeConverter(GetType(cGlobalConverter))>
        Public Property TotalWidth As Double
            Get
                ' The label says Lx, but the value is the parent's LengthLy, the Y extent of the
                ' shell grid.
                Return Parent.LengthLy
            End Get
            Set(value As Double)
                Parent.LengthLy = value
            End Set
        End Property
        Private Function ShouldSerializeTotalWidth() As Boolean
            Return False
        End Function
        <Browsable(True)> <System.ComponentModel.ReadOnly(False)>
        <cCategoryAttribute(CategoryGeometry),
        cDisplayNameAttribute("Thickness, T"),
        cDescriptionAttribute("Total thickness of the footing."),
        Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)),
            TypeConverter(GetType(cGlobalConverter))>
        Public Property TotalThickness As Double
            Get
                ' Goes through the parent's TotalThickness property, not the m_Thickness field
                ' that the meshes read.
                Return Parent.TotalThickness
            End Get
            Set(value As Double)
                Parent.TotalThickness = value
            End Set
        End Property
        Private Function ShouldSerializeTotalThickness() As Boolean
            Return False
        End Function
        <Browsable(True)> <System.ComponentModel.ReadOnly(False)>
        <cCategoryAttribute(CategorySoil),
        cDisplayNameAttribute("Soil Vertical Modulus, Ks"),
        cDescriptionAttribute("Vertical Modulus of subgrade for soil below the footing."),
        TypeConverter(GetType(cGlobalConverter))>
        Public Property StiffnessKsVert As Double
            Get
                ' Uses the global converter for display but, unlike the geometry values, has no
                ' calculator editor.
                Return Parent.VKs
            End Get
            Set(value As Double)
                Parent.VKs = value
            End Set
        End Property
        Private Function ShouldSerializeStiffnessKsVert() As Boolean
            Return False
        End Function
        <Browsable(True)> <System.ComponentModel.ReadOnly(False)>
        <cCategoryAttribute(CategorySoil),
        cDisplayNameAttribute("Soil Horizontal Modulus, Ks"),
        cDescriptionAttribute("Horizontal Modulus of subgrade for soil on sides of the footing."),
        TypeConverter(GetType(cGlobalConverter))>
        Public Property StiffnessKsHor As Double
            Get
                Return Parent.HKs
            End Get
            Set(value As Double)
                Parent.HKs = value
            End Set
        End Property
        Private Function ShouldSerializeStiffnessKsHor() As Boolean
            Return False
        End Function
        ''' <summary>
        ''' Adds nothing to the base behaviour; it stays as the hook the constructor calls.
        ''' </summary>
        Friend Overrides Sub UpdateBrowsableProperties()
            MyBase.UpdateBrowsableProperties()
        End Sub

        ''' <summary>
        ''' Same pattern as the outer display-name attribute, but reporting cTabProperties as MyType
        ''' so the display text is looked up against this nested type.
        ''' </summary>
        Public Class cDisplayNameAttribute
            Inherits cDisplayNameAttributeBase
            Sub New(DisplayText As String)
                MyBase.New(DisplayText)
            End Sub

            Protected Overrides ReadOnly Property MyType As Type
                Get
                    Return GetType(cFooting.cTabProperties)
                End Get
            End Property

        End Class

        Public Class PropertyNameSorter
            Inherits cPropertyNameSorterBase
            Sub New()
                ' Names come from lambdas, so a property rename is caught by the compiler and the
                ' grid order stays colour, length, width, thickness, vertical modulus, horizontal
                ' modulus.
                SortOrder = {
                    GetPropertyName(Of cTabProperties, System.Drawing.Color)(Function(obj) obj.DisplayColor),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.TotalLength),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.TotalWidth),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.TotalThickness),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.StiffnessKsVert),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.StiffnessKsHor)
                }
            End Sub
        End Class
    End Class

End Class
