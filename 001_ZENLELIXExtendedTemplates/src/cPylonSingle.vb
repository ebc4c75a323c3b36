' Models a single-leg bridge pylon as two stacked rectangular parts: a lower part of height
' m_HeightHB with a constant section, and an upper part of height m_HeightHA whose section changes
' from its bottom sizes to its top sizes. The six section sizes are kept here. Heights, placement
' (m_X0, m_Y0, m_Z0), rotation m_AngZ and pylon type come from cPylon. The same sizes feed a
' display mesh, a bounds update and a pair of analysis frames; each is built in local coordinates,
' rotated about Z by m_AngZ and then moved to the base point. Copying, defaults and persistence
' run through InitializeMeFrom, Clone, ReadSelf and WriteSelf, with the file layout guarded by
' s_ClassVersion, and the nested cTabProperties shows the values in a property grid by forwarding
' each edit to its parent pylon.
Imports System.ComponentModel
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil

''' <summary>
''' Class to define a single member pylon of a cable-stayed bridge.
''' </summary>
<TypeConverterAttribute(GetType(cPylonSingle.PropertyNameSorter)), _
cClassIDAttribute("f7d58743-7274-475b-af28-f0be0bc6601a")> _
Public Class cPylonSingle
    Inherits cPylon

    ''' <summary>
    ''' Raise this only together with a new read branch in ReadSelf; until then any file above
    ''' this version is rejected.
    ''' </summary>
    Private Const s_ClassVersion As Integer = 2

    ''' <summary>Lower part: width in global X direction for all bottom cross-sections.</summary>
    Private m_XSWidthBot As Double
    ''' <summary>Lower part: bottom depth in global Y direction.</summary>
    Private m_XSDepthBot As Double
    ''' <summary>Upper part: bottom width in global X direction.</summary>
    Private m_XSUpperWidthBot As Double
    ''' <summary>Upper part: bottom depth in global Y direction.</summary>
    Private m_XSUpperDepthBot As Double
    ''' <summary>Upper part: top width in global X direction.</summary>
    Private m_XSUpperWidthTop As Double
    ''' <summary>Upper part: top depth in global Y direction.</summary>
    Private m_XSUpperDepthTop As Double

#Region "Create, Initialize, Clone, and IDispose"
    ''' <summary>
    ''' Default constructor for cPylonSingle.
    ''' </summary>
    Public Sub New()
        ' Passes True, so a pylon made with no arguments always goes through MyBase.Initialize.
        Me.New(True)
    End Sub
    ''' <summary>
    ''' DoInitialize lets a caller skip MyBase.Initialize when it will fill the object itself; the
    ''' copy constructor takes the same MyBase.New(False) route and fills the object from its source
    ''' instead.
    ''' </summary>
    Public Sub New(ByVal DoInitialize As Boolean)
        ' Passing False to the base defers its setup, and the If below decides whether
        ' MyBase.Initialize runs.
        MyBase.New(False)
        If DoInitialize Then MyBase.Initialize()
    End Sub
    ''' <summary>
    ''' Used by Clone: builds the base without initialization and then fills this object from value
    ''' through InitializeMeFrom.
    ''' </summary>
    Public Sub New(ByVal value As cPylonSingle)
        MyBase.New(False)
        Me.InitializeMeFrom(value)
    End Sub
    ''' <summary>
    ''' Sets only the name, the two heights and the six section sizes; it calls neither
    ''' InitializeMeFrom nor MyBase.Initialize, so rotation, image name and pylon type are left as
    ''' the implicit base construction leaves them.
    ''' </summary>
    Public Sub New(ByVal inName As String, ByVal inHeightAbove As Double, ByVal inHeightBelow As Double, _
                    ByVal inXSWidthBot As Double, ByVal inXSDepthBot As Double, _
                    ByVal inXSUpperWidthBot As Double, ByVal inXSUpperDepthBot As Double, _
                    ByVal inXSUpperWidthTop As Double, ByVal inXSUpperDepthTop As Double)
        MyBase.Name = inName
        ' inHeightAbove becomes the upper part's height and inHeightBelow the lower part's,
        ' matching how the mesh and frames stack them.
        m_HeightHA = inHeightAbove
        m_HeightHB = inHeightBelow
        m_XSWidthBot = inXSWidthBot
        m_XSDepthBot = inXSDepthBot
        m_XSUpperWidthBot = inXSUpperWidthBot
        m_XSUpperDepthBot = inXSUpperDepthBot
        m_XSUpperWidthTop = inXSUpperWidthTop
        m_XSUpperDepthTop = inXSUpperDepthTop
    End Sub
    ''' <summary>
    ''' Initializes all member data for this frame to the specified values.
    ''' </summary>
    ''' <param name="inValue">Object that contains the values to copy from.
    ''' </param>
    ''' <remarks>All reference objects contained within the class are cloned
    ''' from this object.  If the passed in value is not a single pylon
    ''' object then default values will be used.</remarks>
    Protected Overrides Sub InitializeMeFrom(ByVal inValue As cModelBase)
        ' The base handles inValue first; the branch below then copies or defaults the
        ' pylon-specific fields.
        MyBase.InitializeMeFrom(inValue)

        ' lCopyValues stays True unless inValue is a cPylonSingle, and True means the defaults
        ' below are applied instead of copying.
        Dim lCopyValues As Boolean = True
        If inValue IsNot Nothing Then
            ' TryCast yields Nothing for any other model type, such as a different pylon subclass,
            ' which then falls through to the defaults.
            Dim lInput As cPylonSingle = TryCast(inValue, cPylonSingle)
            If lInput IsNot Nothing Then
                lCopyValues = False
                'at each level copy the individual variables
                m_HeightHA = lInput.m_HeightHA
                ' The six sizes are Doubles, so these assignments give the new object values
                ' independent of the source.
                m_XSWidthBot = lInput.m_XSWidthBot
                m_XSDepthBot = lInput.m_XSDepthBot
                m_XSUpperWidthBot = lInput.m_XSUpperWidthBot
                m_XSUpperDepthBot = lInput.m_XSUpperDepthBot
                m_XSUpperWidthTop = lInput.m_XSUpperWidthTop
                m_XSUpperDepthTop = lInput.m_XSUpperDepthTop
            End If
        End If

        ' Reached when inValue is Nothing or not a cPylonSingle.
        If lCopyValues Then
            Me.InitializeDefaultValues()
            ' This default of 90 degrees turns the mesh, the frames and the bounds through
            ' RotationZ(DegToRad(m_AngZ)).
            m_AngZ = 90
            Me.ImageName = "Pylon_Single"
            ' Marks the object as the single-leg kind; cTabProperties shows this value read-only.
            m_PylonType = BridgePylonTypes.SingleLeg
        End If

    End Sub
    ' initialize the variables to default value
    Private Sub InitializeDefaultValues()
        ' The defaults are written in inches for imperial units and in metres for metric units and
        ' scaled to the database length unit by lFactor.
        Dim lFactor As Double = 1.0
        ' A unit outside the five listed matches no Case, so the six sizes keep their current
        ' values.
        Select Case NAUtil.Common.xApp.WorkUnits.DBLengthUnit
            ' Imperial branch: in feet the 60 in bottom width becomes 60/12 = 5 and the 804 in top
            ' width becomes 804/12 = 67; in inches they stay as written.
            Case NAUtil.Common.eLengthUnitType.eInch, NAUtil.Common.eLengthUnitType.eFoot
                If NAUtil.Common.xApp.WorkUnits.DBLengthUnit = NAUtil.Common.eLengthUnitType.eFoot Then
                    lFactor = 1.0 / 12.0
                Else
                    lFactor = 1.0
                End If
                m_XSWidthBot = 60.0 * lFactor
                m_XSDepthBot = 84.0 * lFactor
                m_XSUpperWidthBot = 60.0 * lFactor
                m_XSUpperDepthBot = 84.0 * lFactor
                m_XSUpperWidthTop = 804.0 * lFactor
                m_XSUpperDepthTop = 42.0 * lFactor
            ' Metric branch: the Else covers eMM, so the 1.5 m bottom width becomes 1.5 in metres,
            ' 150 in centimetres and 1500 in millimetres.
            Case NAUtil.Common.eLengthUnitType.eMM, NAUtil.Common.eLengthUnitType.eCm, NAUtil.Common.eLengthUnitType.eM
                If NAUtil.Common.xApp.WorkUnits.DBLengthUnit = NAUtil.Common.eLengthUnitType.eM Then
                    lFactor = 1.0
                ElseIf NAUtil.Common.xApp.WorkUnits.DBLengthUnit = NAUtil.Common.eLengthUnitType.eCm Then
                    lFactor = 100.0
                Else
                    lFactor = 1000.0
                End If
                ' The metric defaults give a 1.5 by 2.0 lower section and an upper part that
                ' widens to 20.0 and thins to 1.0 at the top, i.e. width ratio 20/1.5 ≈ 13.3 and
                ' depth ratio 1.0/2.0 = 0.5 in GetGeometicMesh.
                m_XSWidthBot = 1.5 * lFactor
                m_XSDepthBot = 2.0 * lFactor
                m_XSUpperWidthBot = 1.5 * lFactor
                m_XSUpperDepthBot = 2.0 * lFactor
                m_XSUpperWidthTop = 20.0 * lFactor
                m_XSUpperDepthTop = 1.0 * lFactor
        End Select
    End Sub
    ''' <summary>
    ''' Clones this frame and any reference objects contained within.
    ''' </summary>
    ''' <returns>Object with same value as this object.</returns>
    Public Overrides Function Clone() As cModelBase
        ' Relies on the copy constructor, so the clone holds whatever InitializeMeFrom copies.
        Return New cPylonSingle(Me)        'Create copy.
    End Function

#End Region

#Region " Properties "
    ''' <summary>
    ''' These six properties are hidden from the grid; cTabProperties exposes them and forwards
    ''' edits to these setters, which store the value as given.
    ''' </summary>
    <Browsable(False)> _
    Public Property XSWidthBot() As Double
        Get
            Return m_XSWidthBot
        End Get
        Set(ByVal value As Double)
            m_XSWidthBot = value
        End Set
    End Property
    <Browsable(False)> _
    Public Property XSDepthBot() As Double
        Get
            Return m_XSDepthBot
        End Get
        Set(ByVal value As Double)
            m_XSDepthBot = value
        End Set
    End Property
    <Browsable(False)> _
    Public Property XSUpperWidthBot() As Double
        Get
            Return m_XSUpperWidthBot
        End Get
        Set(ByVal value As Double)
            m_XSUpperWidthBot = value
        End Set
    End Property
    <Browsable(False)> _
    Public Property XSUpperDepthBot() As Double
        Get
            Return m_XSUpperDepthBot
        End Get
        Set(ByVal value As Double)
            m_XSUpperDepthBot = value
        End Set
    End Property
    <Browsable(False)> _
    Public Property XSUpperWidthTop() As Double
        Get
            Return m_XSUpperWidthTop
        End Get
        Set(ByVal value As Double)
            m_XSUpperWidthTop = value
        End Set
    End Property
    <Browsable(False)> _
    Public Property XSUpperDepthTop() As Double
        Get
            Return m_XSUpperDepthTop
        End Get
        Set(ByVal value As Double)
            m_XSUpperDepthTop = value
        End Set
    End Property
#End Region

#Region " File I/O "
    ''' <summary>
    ''' Reads a part of the bridge template from disk.
    ''' </summary>
    ''' <param name="stream">The low level read object.</param>
    Protected Overrides Sub ReadSelf(ByVal stream As ZenvoTia.IStreamRead)
        ' Reads in the order WriteSelf writes: start marker, version, six sizes, base data, end
        ' marker.
        If stream Is Nothing Then Throw New ZenvoTia.cException(ZenvoTia.cException.eType.eNullReference)
        With stream
            .ReadStart()
            Dim lClassVersion As Integer
            .Read("s_ClassVersion", lClassVersion)
            ' Rejects versions below 1 and above s_ClassVersion; a file marked version 3, for
            ' example, throws eNewerFileVersionFound here.
            If lClassVersion < 1 OrElse lClassVersion > s_ClassVersion Then
                Throw New ZenvoTia.cException(ZenvoTia.cException.eType.eNewerFileVersionFound)
            End If
            ' Version 2 stores the six sizes first; the remaining data is read by cPylon. A new
            ' version needs its own branch here as well as a higher s_ClassVersion.
            If lClassVersion > 2 Then
                ' Can only be reached once s_ClassVersion is raised above 2 without a matching
                ' read branch.
                Throw New ZenvoTia.cException(ZenvoTia.cException.eType.eNewerFileVersionFound)
            Else
                ' Version 1 data holds no sizes, so for such a file the six fields keep the values
                ' the object had before the read.
                If lClassVersion >= 2 Then
                    .Read("XSWidthBot", m_XSWidthBot)
                    .Read("XSDepthBot", m_XSDepthBot)
                    .Read("XSUpperWidthBot", m_XSUpperWidthBot)
                    .Read("XSUpperDepthBot", m_XSUpperDepthBot)
                    .Read("XSUpperWidthTop", m_XSUpperWidthTop)
                    .Read("XSUpperDepthTop", m_XSUpperDepthTop)
                End If
                ' The base reads next because WriteSelf places the base data right after this
                ' class's six sizes.
                MyBase.ReadSelf(stream)         'Newest version read by cPylon base class.
            End If
            ' Closes the block opened by ReadStart; it is reached only when nothing above threw.
            .ReadEnd()
        End With
    End Sub
    ''' <summary>
    ''' Writes cPylonSingle template to disk.
    ''' </summary>
    ''' <param name="stream">The low level write object.</param>
    Protected Overrides Sub WriteSelf(ByVal stream As ZenvoTia.IStreamWrite)
        ' WriteStart tags the block with the runtime type name, and the version written is always
        ' s_ClassVersion, currently 2, so ReadSelf takes its version-2 branch for data written
        ' here.
        If stream Is Nothing Then Throw New ZenvoTia.cException(ZenvoTia.cException.eType.eNullReference)
        stream.WriteStart(Me.GetType().ToString)
        stream.Write("s_ClassVersion", s_ClassVersion)
        With stream
            .Write("XSWidthBot", m_XSWidthBot)
            .Write("XSDepthBot", m_XSDepthBot)
            .Write("XSUpperWidthBot", m_XSUpperWidthBot)
            .Write("XSUpperDepthBot", m_XSUpperDepthBot)
            .Write("XSUpperWidthTop", m_XSUpperWidthTop)
            .Write("XSUpperDepthTop", m_XSUpperDepthTop)
            ' Base data goes after the six sizes, the position ReadSelf expects.
            MyBase.WriteSelf(stream)        'Let the base class deal with its data.
            ' Closes the block after the base has written, so the base data stays inside this
            ' object's block.
            .WriteEnd()
        End With
    End Sub
#End Region

    ''' <summary>
    ''' Return all object of this pylon using cGMEntities.  
    ''' </summary>
    ''' <returns>The cGMEntities object.</returns>
    ''' <remarks>This object will create the local geometric object as an extrude object.</remarks>
    Public Overrides Function GetGeometicMesh(ByVal inDS As Gr3D.cDisplaySettings) As Gr3D.cGMEntities
        ' Changes the caller's display settings, so MeshPrefs still has ParentType "Pylon" after
        ' this call returns.
        inDS.MeshPrefs.ParentType = "Pylon"
        Dim lResults As New Gr3D.cGMEntities(0)

        'lower part
        Dim lPts As Gr3D.sPoint3D() = GetPointsForXSSection(m_XSDepthBot, m_XSWidthBot)
        ' The lower part runs along local Z from 0 to m_HeightHB with the section built from
        ' m_XSDepthBot and m_XSWidthBot.
        Dim lPoly As New sPolygonXS(lPts, New Gr3D.sPoint3D(0, 0, 0), New Gr3D.sPoint3D(0, 0, 0), _
                                        New Gr3D.sPoint3D(0, 0, m_HeightHB))

        Dim lGM As Gr3D.cGMEntities = lPoly.GetGlobalMesh(inDS.MeshPrefs)
        ' Both parts take the colour the display settings give this object for the Pylon tag.
        lGM.AssignColor(xApp.DisplaySettings.GetColorForObjectTag(Me, BridgeObjectDisplayTags.Pylon))
        lResults.Add(lGM)

        'upper part
        lPts = GetPointsForXSSection(m_XSUpperDepthBot, m_XSUpperWidthBot)
        ' The upper part starts at m_HeightHB, where the lower part ends, and reaches m_HeightHB +
        ' m_HeightHA.
        lPoly = New sPolygonXS(lPts, New Gr3D.sPoint3D(0, 0, m_HeightHB), New Gr3D.sPoint3D(0, 0, m_HeightHB), _
                                        New Gr3D.sPoint3D(0, 0, m_HeightHB + m_HeightHA))
        ' Scale factors are given at extrusion positions 0 and 1, with 1 at the bottom and the
        ' top/bottom ratio at the top; the first ratio array is for depth and the second for
        ' width. With the metric defaults the depth scale goes from 1 to 0.5 and the width scale
        ' from 1 to about 13.3, so the section goes from 2.0 by 1.5 to 1.0 by 20. The ratios need
        ' nonzero bottom sizes.
        Dim lExtrudeParams As New Gr3D.sExtrudeParams(2, _
                                                      New Double() {0, 1}, _
                                                      New Double() {1, m_XSUpperDepthTop / m_XSUpperDepthBot}, _
                                                      New Double() {1, m_XSUpperWidthTop / m_XSUpperWidthBot}, True)

        lGM = lPoly.GetGlobalMesh(inDS.MeshPrefs, lExtrudeParams)
        lGM.AssignColor(xApp.DisplaySettings.GetColorForObjectTag(Me, BridgeObjectDisplayTags.Pylon))
        lResults.Add(lGM)

        ' Rotation comes before the move, so the pylon turns about its own base at the local
        ' origin; moving first would swing it around the global origin.
        lResults.Transform(Gr3D.sMatrix.RotationZ(xApp.DegToRad(m_AngZ)))
        lResults.Move(m_X0, m_Y0, m_Z0)
        Return lResults
    End Function

    ''' <summary>
    ''' Updates the bounds with this object.
    ''' </summary>
    ''' <param name="inB">The input and output bounds.</param>
    Public Overrides Sub UpdateBounds(ByRef inB As Gr3D.sBounds3D)
        ' Bounds take just two points, the ends of a diagonal from (-W/2, 0, 0) to (W/2, 0, HB +
        ' HA) with W = m_XSWidthBot; depth and upper sizes do not enter. With W = 1.5, HB = 10 and
        ' HA = 40 the points are (-0.75, 0, 0) and (0.75, 0, 50) before rotation.
        Dim lLine As New Gr3D.sLine3D(New Gr3D.sPoint3D(-m_XSWidthBot / 2.0, 0, 0), _
                                        New Gr3D.sPoint3D(m_XSWidthBot / 2.0, 0, m_HeightHB + m_HeightHA))
        ' Same rotate-then-move order as the mesh, so the bounds follow the placed pylon.
        lLine.Transform(Gr3D.sMatrix.RotationZ(xApp.DegToRad(m_AngZ)))
        lLine.Move(m_X0, m_Y0, m_Z0)
        ' inB is ByRef, so each point widens the caller's bounds in place.
        lLine.Pt1.UpdateBounds(inB)
        lLine.Pt2.UpdateBounds(inB)
    End Sub

    ''' <summary>
    ''' Returns all object of this pylon using cSAPFrames.  
    ''' </summary>
    ''' <returns>The cSAPFrames object.</returns>
    Public Overrides Function GetFrameObjects(ByVal inOpts As sSAPMeshOptions, ByVal inMod As cSapModel) As cSAPFrames
        ' Builds two frames, lower then upper, named from MyBase.Name with "-Lower" and "-Upper".
        Dim lResults As New cSAPFrames
        Dim lFrame As New cSAPFrame

        'lower part
        With lFrame
            .Name = MyBase.Name & "-Lower"
            .Pt1 = New cSAPPoint(0, 0, 0)
            .Pt2 = New cSAPPoint(0, 0, m_HeightHB)
            ' Start and end use the same lower section, so the lower frame has a constant section;
            ' both use the name suffix "-XS1".
            .StartXs = GetSAPLineSection(MyBase.Name & "-XS1", m_XSDepthBot, m_XSWidthBot)
            .EndXs = GetSAPLineSection(MyBase.Name & "-XS1", m_XSDepthBot, m_XSWidthBot)
            ' The frame property comes from the model, using the Pylon material usage and the
            ' start and end sections.
            .FrameProp = inMod.GetFrameProperty(eStandardMatUsage.Pylon, .StartXs, .EndXs)
        End With
        lResults.Add(lFrame)

        'upper part
        lFrame = New cSAPFrame
        With lFrame
            .Name = MyBase.Name & "-Upper"
            .Pt1 = New cSAPPoint(0, 0, m_HeightHB)
            .Pt2 = New cSAPPoint(0, 0, m_HeightHB + m_HeightHA)
            ' The upper frame changes section along its length: the start uses the bottom sizes
            ' and the end the top sizes, both named "-XS2", e.g. depth 2.0 to 1.0 and width 1.5 to
            ' 20 with metric defaults.
            .StartXs = New cFrameSection(MyBase.Name & "-XS2", eStandardMatUsage.Pylon, m_XSUpperDepthBot, m_XSUpperWidthBot)
            .EndXs = New cFrameSection(MyBase.Name & "-XS2", eStandardMatUsage.Pylon, m_XSUpperDepthTop, m_XSUpperWidthTop)
            .FrameProp = inMod.GetFrameProperty(eStandardMatUsage.Pylon, .StartXs, .EndXs)
        End With
        lResults.Add(lFrame)

        'rotate and move results into bridge coordinate as defined by user
        For i As Integer = 0 To lResults.Count - 1
            ' Each frame is rotated about Z at the local origin and then moved, the same order as
            ' the mesh, so frames and display geometry line up.
            lResults(i).Transform(Gr3D.sMatrix.RotationZ(xApp.DegToRad(m_AngZ)))
            lResults(i).Move(m_X0, m_Y0, m_Z0)
        Next

        Return lResults
    End Function

    ''' <summary>
    ''' Returns the location of the Cline for this pylon along the right pylon leg.
    ''' </summary>
    ''' <returns>sLine3D</returns>
    Public Function GetRightLegCline() As Gr3D.sLine3D
        ' With a single leg, the right, left and mid clines are the same line: a vertical line of
        ' length m_HeightHA starting at the base point. It is only moved, because a rotation about
        ' Z through the origin leaves a line on the Z axis unchanged.
        GetRightLegCline = New Gr3D.sLine3D(0, 0, 0, 0, 0, m_HeightHA)
        GetRightLegCline.Move(m_X0, m_Y0, m_Z0)
    End Function
    ''' <summary>
    ''' Returns the location of the Cline for this pylon along the left pylon leg.
    ''' </summary>
    ''' <returns>sLine3D</returns>
    Public Function GetLeftLegCline() As Gr3D.sLine3D
        ' Returns the same line as GetRightLegCline.
        GetLeftLegCline = New Gr3D.sLine3D(0, 0, 0, 0, 0, m_HeightHA)
        GetLeftLegCline.Move(m_X0, m_Y0, m_Z0)
    End Function
    ''' <summary>
    ''' Returns the location of the Cline for this pylon.
    ''' </summary>
    ''' <returns>sLine3D</returns>
    ''' <remarks>The cline is on the single leg of the pylon</remarks>
    Public Function GetMidCline() As Gr3D.sLine3D
        ' Same line as the two leg clines.
        GetMidCline = New Gr3D.sLine3D(0, 0, 0, 0, 0, m_HeightHA)
        GetMidCline.Move(m_X0, m_Y0, m_Z0)
    End Function

    ''' <summary>
    ''' List of the SubPropertyObjects.
    ''' </summary>
    <Browsable(False)> _
    Public Overrides Property SubPropertyObjects() As System.Collections.Generic.List(Of cSubProperyObject)
        Get
            ' Each read builds a new list holding one cTabProperties bound to this pylon; the
            ' setter stores nothing and ignores its value.
            Return New List(Of cSubProperyObject) From {New cTabProperties(Me, "Properties")}
        End Get
        Set(ByVal value As System.Collections.Generic.List(Of cSubProperyObject))
        End Set
    End Property

    'Custom Type attribute classes for the Name of the object.
    Public Class PropertyNameSorter : Inherits ZenvoTia.cPropertyNameSorterBase
        Public Sub New()
            ' The empty array gives no explicit order for this class's own properties.
            MyBase.SortOrder = New String() {}
        End Sub
    End Class
    ''' <summary>
    ''' This attribute class and the three after it differ from their base classes only by MyType,
    ''' which ties each one to cPylonSingle.
    ''' </summary>
    Public Class cDescriptionAttribute : Inherits ZenvoTia.cDescriptionAttributeBase
        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub
        Protected Overrides ReadOnly Property MyType As System.Type
            Get
                Return GetType(cPylonSingle)
            End Get
        End Property
    End Class
    Public Class cCategoryAttribute : Inherits ZenvoTia.cCategoryAttributeBase
        Public Sub New(ByVal CategoryData As String)
            MyBase.New(CategoryData)
        End Sub
        Protected Overrides ReadOnly Property MyType As System.Type
            Get
                Return GetType(cPylonSingle)
            End Get
        End Property
        Public ReadOnly Property Description() As String
            Get
                ' Passes the category and MyType's full name to cI18N.GT, so the text is looked up
                ' per type.
                Return ZenvoTia.cI18N.GT(MyBase.Category, MyType.FullName)
            End Get
        End Property
    End Class

    Public Class cDisplayNameAttribute : Inherits ZenvoTia.cDisplayNameAttributeBase
        Public Sub New(ByVal DisplayText As String)
            MyBase.New(DisplayText)
        End Sub
        Protected Overrides ReadOnly Property MyType As System.Type
            Get
                Return GetType(cPylonSingle)
            End Get
        End Property
    End Class
    Public Class cUserTableAttribute : Inherits ZenvoTia.cUserTableAttributeBase
        Public Sub New(ByVal DefaultUserFieldName As String, ByVal ShowField As Boolean, Optional ByVal RepeatFieldAtTableBreaks As Boolean = False)
            MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
        End Sub
        Protected Overrides ReadOnly Property MyType As System.Type
            Get
                Return GetType(cPylonSingle)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Special properties object for my cpylon object displayed within the deck/pylon/span section of the main property tab.
    ''' </summary>
    <TypeConverterAttribute(GetType(cPylonSingle.cTabProperties.PropertyNameSorter))> _
    Private Class cTabProperties : Inherits cSubProperyObject

        ''' <summary>
        ''' These four categories group the grid rows: general, geometry, then the lower (X1) and
        ''' upper (X2) parts.
        ''' </summary>
        Protected Const CategoryGeneral As String = "General\4"
        Protected Const CategoryGeometry As String = "Geometry\3"
        Protected Const CategoryLowerPart As String = "Lower Part, X1\2"
        Protected Const CategoryUpperPart As String = "Upper Part, X2\1"

#Region " Create & Initialize "
        ''' <summary>
        ''' The parent object associated with this properties.
        ''' </summary>
        ''' <value>cPylonSingle object</value>
        ''' <returns>cPylonSingle object</returns>
        <Browsable(False)> Public Property [Parent]() As cPylonSingle
            Get
                ' Parent is the pylon itself, and every property below reads and writes it
                ' directly, so edits take effect on the model at once.
                Return _Parent
            End Get
            Set(ByVal value As cPylonSingle)
                _Parent = value
            End Set
        End Property
        Private _Parent As cPylonSingle

        ''' <summary>
        ''' inCap is the tab label; SubPropertyObjects passes "Properties".
        ''' </summary>
        Public Sub New(ByVal inObj As cPylonSingle, ByVal inCap As String)
            Me.Parent = inObj
            Me.Caption = inCap

            ' Runs after Parent and Caption are assigned, so the base works on a fully set up
            ' object.
            UpdateBrowsableProperties()
        End Sub
#End Region

#Region " Sub-Property Properties "
        ''' <summary>
        ''' Hidden by Browsable(False), yet code that sets it still changes the parent's
        ''' DisplayColor.
        ''' </summary>
        <Browsable(False), [ReadOnly](False), _
        cModelNamed.cCategoryAttribute(CategoryGeneral), cTabProperties.cDisplayNameAttribute("Color"), cModelNamed.cDescriptionAttribute("Display Color.")> _
        Public Property DisplayColor() As Color
            Get
                Return Me.[Parent].DisplayColor
            End Get
            Set(ByVal value As Color)
                Me.[Parent].DisplayColor = value
            End Set
        End Property
        'This function is called by the PropertyGrid Implementation
        Private Function ShouldSerializeDisplayColor() As Boolean
            ' Returning False tells the designer this value needs no serialization, so the grid
            ' does not show it as changed; each ShouldSerialize function below does the same.
            Return False
        End Function

        ''' <summary>
        ''' Browsable but ReadOnly(True): the grid shows the pylon type without allowing edits.
        ''' </summary>
        <Browsable(True), [ReadOnly](True), _
         cModelNamed.cCategoryAttribute(CategoryGeneral), cTabProperties.cDisplayNameAttribute("Pylon Type"), cModelNamed.cDescriptionAttribute("Type of the pylon."), _
         TypeConverter(GetType(cEnumTypeConverter))> _
        Public Property PylonType() As BridgePylonTypes
            Get
                Return Me.[Parent].PylonType
            End Get
            Set(ByVal value As BridgePylonTypes)
                Me.[Parent].PylonType = value
            End Set
        End Property
        'This function is called by the PropertyGrid Implementation
        Private Function ShouldSerializePylonType() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' cCalculatorEditor and cGlobalConverter handle entry and display, and the value goes
        ''' straight to the parent's HeightAboveDeck.
        ''' </summary>
        <Browsable(True), [ReadOnly](False), _
         cModelNamed.cCategoryAttribute(CategoryGeometry), cTabProperties.cDisplayNameAttribute("Height Above Deck, Hp"), cModelNamed.cDescriptionAttribute("Height of the pylon from the top of the deck to the tip."), _
         Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))> _
        Public Property HeightAboveDeck() As Double
            Get
                Return Me.[Parent].HeightAboveDeck
            End Get
            Set(ByVal value As Double)
                Me.[Parent].HeightAboveDeck = value
            End Set
        End Property
        'This function is called by the PropertyGrid Implementation
        Private Function ShouldSerializeHeightAboveDeck() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' LowerHeight is this tab's name for the parent's HeightBelowDeck.
        ''' </summary>
        <Browsable(True), [ReadOnly](False), _
         cModelNamed.cCategoryAttribute(CategoryLowerPart), cTabProperties.cDisplayNameAttribute("Lower Height, H1"), cModelNamed.cDescriptionAttribute("Height of the lower part of the pylon, from the deck to top of the foundation."), _
         Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))> _
        Public Property LowerHeight() As Double
            Get
                Return Me.[Parent].HeightBelowDeck
            End Get
            Set(ByVal value As Double)
                Me.[Parent].HeightBelowDeck = value
            End Set
        End Property
        'This function is called by the PropertyGrid Implementation
        Private Function ShouldSerializeLowerHeight() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Edits reach cPylonSingle.XSWidthBot directly, so the next mesh, bounds or frame build
        ''' uses the new width.
        ''' </summary>
        <Browsable(True), [ReadOnly](False), _
         cModelNamed.cCategoryAttribute(CategoryLowerPart), cTabProperties.cDisplayNameAttribute("Section Width, B"), cModelNamed.cDescriptionAttribute("Total section width along local axis-2, at the bottom of the pylon (along bridge axis)."), _
         Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))> _
        Public Property XSWidthBot() As Double
            Get
                Return Me.[Parent].XSWidthBot
            End Get
            Set(ByVal value As Double)
                Me.[Parent].XSWidthBot = value
            End Set
        End Property
        'This function is called by the PropertyGrid Implementation
        Private Function ShouldSerializeXSWidthBot() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False), _
         cModelNamed.cCategoryAttribute(CategoryLowerPart), cTabProperties.cDisplayNameAttribute("Section Depth, D"), cModelNamed.cDescriptionAttribute("Total section depth along local axis-3, at the bottom of the pylon (normal to bridge axis)."), _
         Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))> _
        Public Property XSDepthBot() As Double
            Get
                Return Me.[Parent].XSDepthBot
            End Get
            Set(ByVal value As Double)
                Me.[Parent].XSDepthBot = value
            End Set
        End Property
        'This function is called by the PropertyGrid Implementation
        Private Function ShouldSerializeXSDepthBot() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' The two bottom values here and at the next property, with the two top values after them,
        ''' set the upper part's taper ratios in GetGeometicMesh and its start and end sections in
        ''' GetFrameObjects.
        ''' </summary>
        <Browsable(True), [ReadOnly](False), _
         cModelNamed.cCategoryAttribute(CategoryUpperPart), cTabProperties.cDisplayNameAttribute("Bottom Section Width, B1"), cModelNamed.cDescriptionAttribute("Total section width along local axis-2, at the bottom of the leg (along bridge axis)."), _
         Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))> _
        Public Property XSUpperWidthBot() As Double
            Get
                Return Me.[Parent].XSUpperWidthBot
            End Get
            Set(ByVal value As Double)
                Me.[Parent].XSUpperWidthBot = value
            End Set
        End Property
        'This function is called by the PropertyGrid Implementation
        Private Function ShouldSerializeXSUpperWidthBot() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False), _
         cModelNamed.cCategoryAttribute(CategoryUpperPart), cTabProperties.cDisplayNameAttribute("Bottom Section Depth, D1"), cModelNamed.cDescriptionAttribute("Total section depth along local axis-3, at the bottom of the leg (normal to bridge axis)."), _
         Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))> _
        Public Property XSUpperDepthBot() As Double
            Get
                Return Me.[Parent].XSUpperDepthBot
            End Get
            Set(ByVal value As Double)
                Me.[Parent].XSUpperDepthBot = value
            End Set
        End Property
        'This function is called by the PropertyGrid Implementation
        Private Function ShouldSerializeXSUpperDepthBot() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False), _
         cModelNamed.cCategoryAttribute(CategoryUpperPart), cTabProperties.cDisplayNameAttribute("Top Section Width, B2"), cModelNamed.cDescriptionAttribute("Total section width along local axis-2, at the top of the leg (along bridge axis)."), _
         Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))> _
        Public Property XSUpperWidthTop() As Double
            Get
                Return Me.[Parent].XSUpperWidthTop
            End Get
            Set(ByVal value As Double)
                Me.[Parent].XSUpperWidthTop = value
            End Set
        End Property
        'This function is called by the PropertyGrid Implementation
        Private Function ShouldSerializeXSUpperWidthTop() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False), _
         cModelNamed.cCategoryAttribute(CategoryUpperPart), cTabProperties.cDisplayNameAttribute("Top Section Depth, D2"), cModelNamed.cDescriptionAttribute("Total section depth along local axis-3, at the top of the leg normal to bridge axis)."), _
         Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))> _
        Public Property XSUpperDepthTop() As Double
            Get
                Return Me.[Parent].XSUpperDepthTop
            End Get
            Set(ByVal value As Double)
                Me.[Parent].XSUpperDepthTop = value
            End Set
        End Property
        'This function is called by the PropertyGrid Implementation
        Private Function ShouldSerializeXSUpperDepthTop() As Boolean
            Return False
        End Function
#End Region

#Region " Sub-class "
        Friend Overrides Sub UpdateBrowsableProperties()
            ' Only defers to the base.
            MyBase.UpdateBrowsableProperties()
        End Sub
#End Region

        ''' <summary>
        ''' The Display Name attribute for the properties.
        ''' </summary>
        Public Class cDisplayNameAttribute : Inherits ZenvoTia.cDisplayNameAttributeBase
            Public Sub New(ByVal DisplayText As String)
                MyBase.New(DisplayText)
            End Sub
            Protected Overrides ReadOnly Property MyType As System.Type
                Get
                    ' MyType points at cTabProperties, not cPylonSingle, so these display names
                    ' belong to the tab's type.
                    Return GetType(cPylonSingle.cTabProperties)
                End Get
            End Property
        End Class
        Public Class PropertyNameSorter : Inherits ZenvoTia.cPropertyNameSorterBase
            Public Sub New()
                ' Sets the grid order from DisplayColor to XSUpperDepthTop; the names are taken
                ' through lambdas rather than string literals, so a renamed property cannot leave
                ' a stale name here.
                MyBase.SortOrder = New String() {GetPropertyName(Of cTabProperties, Color)(Function(obj) obj.DisplayColor), _
                                                 GetPropertyName(Of cTabProperties, BridgePylonTypes)(Function(obj) obj.PylonType), _
                                                 GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.HeightAboveDeck), _
                                                 GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.LowerHeight), _
                                                 GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.XSWidthBot), _
                                                 GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.XSDepthBot), _
                                                 GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.XSUpperWidthBot), _
                                                 GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.XSUpperDepthBot), _
                                                 GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.XSUpperWidthTop), _
                                                 GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.XSUpperDepthTop)}
            End Sub
        End Class
    End Class

End Class
