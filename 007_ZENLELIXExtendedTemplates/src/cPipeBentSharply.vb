' Models a pipe made of two straight legs that meet at a sharp mitred bend. Its own data are the
' diameter, the two leg lengths, the wall thickness and the bend angle. The property setters
' reject any value that would leave a leg shorter than the mitre needs, as measured by
' BaseLengthForAngleAndDia, so the five values stay consistent with one another. ReadSelf and
' WriteSelf store the five values after the base data, behind a class version number. GetLocalMesh
' turns them into two cut pipe legs and two end planes. A private tab class sends every
' property-grid edit through the same setters, so grid edits keep the same limits.
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Gr3D
Imports System.ComponentModel
Imports System.Linq.Expressions

''' <summary>
''' The converter lists an empty sort order for the outer class, so the ordered property list comes
''' only from cTabProperties.
''' </summary>
<TypeConverter(GetType(cPipeBentSharply.PropertyNameSorter))>
<cClassID("8b50c630-b84f-42b2-9110-eb0e3c6ad7e9")>
Public Class cPipeBentSharply : Inherits cTemplateComponent
    ''' <summary>
    ''' Written into every stream and used as the highest version ReadSelf accepts. Raising it needs
    ''' a matching branch in ReadSelf so that older streams still load.
    ''' </summary>
    Private Const s_ClassVersion As Integer = 2
    Private m_Diameter As Double
    Private m_Length1 As Double
    Private m_Length2 As Double
    Private m_Thickness As Double
    Private m_Angle As Double
    ''' <summary>
    ''' The parameterless constructor always runs the base Initialize.
    ''' </summary>
    Sub New()
        Me.New(True)
    End Sub
    ''' <summary>
    ''' Passing False skips Initialize, so the caller must fill the object itself, as the copy
    ''' constructor does through InitializeMeFrom.
    ''' </summary>
    Sub New(DoInitialize As Boolean)
        MyBase.New(False)
        If (DoInitialize) Then
            MyBase.Initialize()
        End If
    End Sub

    ''' <summary>
    ''' Copies from another bent pipe through InitializeMeFrom instead of running Initialize, so the
    ''' defaults never overwrite the copied values.
    ''' </summary>
    Sub New(value As cPipeBentSharply)
        MyBase.New(False)
        InitializeMeFrom(value)
    End Sub
    ''' <summary>
    ''' The base data is copied first. The five own fields are copied only when inValue is a
    ''' cPipeBentSharply. For Nothing or any other type, the defaults are applied instead.
    ''' </summary>
    Protected Overrides Sub InitializeMeFrom(inValue As cModelBase)
        MyBase.InitializeMeFrom(inValue)
        Dim DoDefaults = True
        If inValue IsNot Nothing Then
            Dim mValue = TryCast(inValue, cPipeBentSharply)
            If mValue IsNot Nothing Then
                DoDefaults = False
                m_Diameter = mValue.m_Diameter
                m_Length1 = mValue.m_Length1
                m_Length2 = mValue.m_Length2
                m_Thickness = mValue.m_Thickness
                m_Angle = mValue.m_Angle
            End If
        End If
        ' With a factor f, the defaults are D=12f, L1=36f, L2=24f, t=0.4f and 45 degrees.
        ' EndThickness and ThickenedLength both become 0.8f, and MeshSizeLong becomes 0.1*24f=2.4f
        ' because L2 is the shorter leg.
        If DoDefaults Then
            Name = eComponentPipes.PipeBentSharply.ToString()
            m_Image = eComponentPipes.PipeBentSharply.ToString()
            m_Diameter = xApp.ApproxLFactor * 12.0R
            m_Length1 = xApp.ApproxLFactor * 36.0R
            m_Length2 = xApp.ApproxLFactor * 24.0R
            m_Thickness = xApp.ApproxLFactor * 0.4R
            m_Angle = 45.0R
            m_EndThickness = 2.0R * m_Thickness
            m_ThickenedLength = 2.0R * m_Thickness
            m_Category = eComponentCategories.Pipes
            ' The mesh size is taken from the shorter leg, so that leg still gets about ten
            ' elements along its length.
            If (m_Length1 < m_Length2) Then
                MeshSizeLong = 0.1 * m_Length1
            Else
                MeshSizeLong = 0.1 * m_Length2
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clone goes through the copy constructor, so the five dimensions carry over to the new
    ''' object.
    ''' </summary>
    Public Overrides Function Clone() As cModelBase
        Return New cPipeBentSharply(Me)
    End Function
    ''' <summary>
    ''' Each nested attribute class returns cPipeBentSharply from MyType, which ties the text it
    ''' carries to this component type.
    ''' </summary>
    Public Class cDescriptionAttribute : Inherits cDescriptionAttributeBase

        Protected Overrides ReadOnly Property MyType As System.Type
            Get
                Return GetType(cPipeBentSharply)
            End Get
        End Property

        Public Sub New(ByVal Description As String)
            MyBase.new(Description)
        End Sub

    End Class
    Public Class cCategoryAttribute : Inherits cCategoryAttributeBase

        Protected Overrides ReadOnly Property MyType As System.Type
            Get
                Return GetType(cPipeBentSharply)
            End Get
        End Property

        Public Sub New(ByVal CategoryData As String)
            MyBase.new(CategoryData)
        End Sub
        ''' <summary>
        ''' Passes the stored category together with the full type name to cI18N.GT and returns the
        ''' result.
        ''' </summary>
        Public ReadOnly Property Description As String
            Get
                Return cI18N.GT(MyBase.Category, MyType.FullName)
            End Get
        End Property
    End Class
    Public Class cDisplayNameAttribute : Inherits cDisplayNameAttributeBase

        Protected Overrides ReadOnly Property MyType As System.Type
            Get
                Return GetType(cPipeBentSharply)
            End Get
        End Property

        Public Sub New(ByVal DisplayText As String)
            MyBase.new(DisplayText)
        End Sub

    End Class
    Public Class cUserTableAttribute : Inherits cUserTableAttributeBase
        Protected Overrides ReadOnly Property MyType As System.Type
            Get
                Return GetType(cPipeBentSharply)
            End Get
        End Property
        Public Sub New(DefaultUserFieldName As String, ShowField As Boolean, Optional RepeatFieldAtTableBreaks As Boolean = False)
            MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
        End Sub
    End Class

    <Browsable(False)>
    Public Property Diameter As Double
        Get
            Return m_Diameter
        End Get
        Set(ByVal Value As Double)
            ' The new diameter must exceed twice the thickness, and both legs must be longer than
            ' the base length for the current angle and the new diameter. If either check fails
            ' the value is dropped and the old one kept.
            If (Value > 2 * m_Thickness) Then
                ' Example with t=0.4 at 45 degrees, L1=36 and L2=24: D=50 needs 25*0.707=17.7 and
                ' is kept, but D=70 needs 24.7, which is not less than 24, so it is dropped.
                Dim NewLength As Double
                NewLength = BaseLengthForAngleAndDia(m_Angle, Value)
                If (m_Length1 > NewLength And m_Length2 > NewLength) Then
                    m_Diameter = Value
                End If
            End If
        End Set
    End Property

    <Browsable(False)>
    Public Property Length1 As Double
        Get
            Return m_Length1
        End Get
        Set(ByVal Value As Double)
            ' A leg must be longer than the mitre base length for the current angle and diameter.
            ' With D=12 at 45 degrees that base is 4.24, so 4 is dropped and 5 is kept. The other
            ' leg and the thickness are not checked here.
            Dim NewLength As Double
            NewLength = BaseLengthForAngleAndDia(m_Angle, m_Diameter)
            If (Value > NewLength) Then
                m_Length1 = Value
            End If
        End Set
    End Property

    <Browsable(False)>
    Public Property Length2 As Double
        Get
            Return m_Length2
        End Get
        Set(ByVal Value As Double)
            Dim NewLength As Double
            NewLength = BaseLengthForAngleAndDia(m_Angle, m_Diameter)
            If (Value > NewLength) Then
                m_Length2 = Value
            End If
        End Set
    End Property

    <Browsable(False)>
    Public Property Thickness As Double
        Get
            Return m_Thickness
        End Get
        Set(ByVal Value As Double)
            ' Only values strictly between zero and half the diameter are accepted. Other values
            ' are dropped.
            If Value > 0 AndAlso Value < m_Diameter / 2.0# Then
                m_Thickness = Value
            End If
        End Set
    End Property

    <Browsable(False)>
    Public Property Angle As Double
        Get
            Return m_Angle
        End Get
        Set(ByVal Value As Double)
            ' Angles above 160 degrees in magnitude are dropped. The base length uses the absolute
            ' angle, so -45 has the same limit as 45.
            If (Math.Abs(Value) <= 160.0) Then
                Dim NewLength As Double
                ' With D=12 and L2=24, 120 degrees needs 10.39 and is kept, while 160 degrees
                ' needs 34.0, which is more than 24, so it is dropped even though it is within
                ' range.
                NewLength = BaseLengthForAngleAndDia(Value, m_Diameter)
                If (m_Length1 > NewLength And m_Length2 > NewLength) Then
                    m_Angle = Value
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Gives the shortest leg length that still holds the mitre cut for a bend angle at the given
    ''' diameter. Up to 90 degrees it is D/2*sin(angle): D=12 and 45 degrees give 6*0.707=4.24. From
    ''' 90 to 160 degrees it is D/2/tan((180-angle)/2): at 120 degrees 6/tan(30)=10.39, and at 160
    ''' degrees 6/tan(10)=34.0. Both branches give 6 at 90 degrees, so the limit is continuous. Any
    ''' angle outside 160 degrees returns 0.
    ''' </summary>
    Private Function BaseLengthForAngleAndDia(inAng As Double, inDia As Double) As Double
        Dim retVal = 0.0
        ' Only the magnitude of the angle matters here. The sign of the bend is applied later, in
        ' GetLocalMesh.
        If (Math.Abs(inAng) > 90.0 And Math.Abs(inAng) <= 160.0) Then
            Dim MinVal As Double
            MinVal = xApp.DegToRad((180.0R - Math.Abs(inAng)) / 2.0R)
            retVal = inDia * 0.5 / Math.Tan(MinVal)
        ElseIf (Math.Abs(inAng) <= 90.0) Then
            Dim MasVal As Double
            MasVal = xApp.DegToRad(Math.Abs(inAng))
            retVal = inDia * 0.5 * Math.Sin(MasVal)
        End If

        Return retVal
    End Function


    Protected Overrides Sub ReadSelf(stream As IStreamRead)
        ' A missing stream is an error, not a silent skip.
        If stream Is Nothing Then : Throw New cException(cException.eType.NotExpected) : End If
        With stream
            .ReadStart()
            Dim ClassVersion As Integer

            ' The version is read before the base data, the same order WriteSelf uses. Only
            ' versions 1 and 2 are accepted, and anything else throws CanNotRead.
            .Read(NameOf(s_ClassVersion), ClassVersion)
            If ClassVersion <= 0 OrElse ClassVersion > s_ClassVersion Then
                Throw New cException(cException.eType.CanNotRead)
            End If
            Select Case (ClassVersion)
                Case 1, 2
                    ' Base data is read before this class's fields, which is the same order
                    ' WriteSelf writes them in.
                    MyBase.ReadSelf(stream)
                    ' A version 1 stream carries only the base data, so the five fields keep
                    ' whatever values the object already held before the read.
                    If ClassVersion >= 2 Then
                        .Read("Diameter", m_Diameter) : .Read("Length1", m_Length1) : .Read("Length2", m_Length2) : .Read("Thickness", m_Thickness)
                        .Read("Angle", m_Angle)
                    End If
                Case Else
                    Throw New cException(cException.eType.CanNotRead)
            End Select
            ' ReadEnd closes the block that ReadStart opened, so that the next object in the
            ' stream starts at the right place.
            .ReadEnd()
        End With
    End Sub

    Protected Overrides Sub WriteSelf(stream As IStreamWrite)
        If stream Is Nothing Then : Throw New cException(cException.eType.NotExpected) : End If
        ' The block is tagged with the runtime type name, followed by the version that ReadSelf
        ' checks first.
        stream.WriteStart(Me.GetType().ToString())
        stream.Write(NameOf(s_ClassVersion), s_ClassVersion)
        With stream
            MyBase.WriteSelf(stream)
            ' These names and this order must match the reads in ReadSelf's version 2 branch.
            .Write("Diameter", m_Diameter) : .Write("Length1", m_Length1) : .Write("Length2", m_Length2) : .Write("Thickness", m_Thickness)
            .Write("Angle", m_Angle)
            .WriteEnd()
        End With
    End Sub

    Protected Overrides Function GetLocalMesh() As cGMEntities
        Dim retVal = New cGMEntities
        Dim AngTemp As Double

        Dim Radius As Double = m_Diameter / 2.0
        ' The ring count comes from the diameter and m_NumMeshRadial, and each leg gets its own
        ' element count from its length and m_MeshSizeLong.
        Dim NumAng As Integer = xMeshing.GetAngularMeshNumber(m_Diameter, m_NumMeshRadial)
        Dim NumL1 As Integer = xMeshing.GetLinearMeshNumber(m_Length1, m_MeshSizeLong, 1, 100000)
        Dim NumL2 As Integer = xMeshing.GetLinearMeshNumber(m_Length2, m_MeshSizeLong, 1, 100000)
        Dim ReverseAct As Boolean = False
        If m_Angle < 0.0 Then ReverseAct = True
        ' Each leg is cut at half the bend angle. For a 45 degree bend each leg end is cut at 22.5
        ' degrees, and the two cuts together make the full bend.
        AngTemp = Math.Abs(m_Angle / 2.0)
        Dim PipeElm As cGMEntities
        PipeElm = xMeshing.MeshPipeCutOnRightEnd(Radius, m_Length1, AngTemp, NumAng, NumL1, m_Thickness, False, 0.0, 360.0)
        ' The move puts leg 1 along -X, with its free end at -L1, which is where the first end
        ' plane is placed.
        PipeElm.Move(-m_Length1, 0.0, 0.0)
        retVal.Add(PipeElm)

        ' Leg 2 is turned by the magnitude of the angle. The sign is applied afterwards by the
        ' half turn about X.
        Dim xAngRad = -Math.Abs(m_Angle) / xMeshing.conPI180
        PipeElm = xMeshing.MeshPipeCutOnRightEnd(Radius, m_Length2, AngTemp, NumAng, NumL2, m_Thickness, False, 0.0, 360.0)
        ' A cosine of -1 and a sine of 0 is a half turn. This half turn faces leg 2's cut end
        ' back toward the origin before it is moved to +X.
        PipeElm.Rotate(eAxisDirections.YMinus, -1.0, 0.0)
        PipeElm.Move(m_Length2, 0.0, 0.0)
        ' After being turned and moved out to +L2, leg 2 is swung about Z by the bend angle,
        ' pivoting at the origin where the two cut ends meet.
        PipeElm.Rotate(eAxisDirections.ZMinus, Math.Cos(xAngRad), Math.Sin(xAngRad))
        retVal.Add(PipeElm)

        ' For a negative angle the whole mesh gets a half turn about X, which gives the bend in
        ' the other direction (leg 1 stays on -X).
        If ReverseAct Then
            retVal.Rotate(eAxisDirections.X, -1.0, 0.0)
        End If
        ' The end planes are rebuilt on every mesh call. Clearing them first keeps planes from
        ' earlier calls from piling up.
        m_EndPlanes.Clear()
        Dim mEndPl As cComponentEndPlane
        mEndPl = New cComponentEndPlane
        mEndPl.Center = New sPoint3D(-m_Length1, 0.0, 0.0)
        ' The three points all have x=-L1 and spread along Y and Z, so the plane is square to leg
        ' 1's axis at its free end.
        mEndPl.Plane = New sPlane(New sPoint3D(-m_Length1, 0.0, 0.0), New sPoint3D(-m_Length1, m_Length1, 0.0), New sPoint3D(-m_Length1, 0.0, m_Length1))
        m_EndPlanes.Add(mEndPl)

        mEndPl = New cComponentEndPlane
        mEndPl.Center = New sPoint3D(m_Length2, 0.0, 0.0)
        mEndPl.Plane = New sPlane(New sPoint3D(m_Length2, 0.0, 0.0), New sPoint3D(m_Length2, m_Length2, 0.0), New sPoint3D(m_Length2, 0.0, m_Length2))
        ' Here the signed angle is used. A half turn about X mirrors Y and Z, which reverses a
        ' turn about Z, so the plane lands where the mesh puts leg 2 for either sign of the angle.
        xAngRad = -m_Angle / xMeshing.conPI180
        mEndPl.Center.Rotate(eAxisDirections.ZMinus, Math.Cos(xAngRad), Math.Sin(xAngRad))
        mEndPl.Plane.Rotate(eAxisDirections.ZMinus, Math.Cos(xAngRad), Math.Sin(xAngRad))
        m_EndPlanes.Add(mEndPl)

        Return retVal
    End Function

    <Browsable(False)>
    Public Overrides Property SubPropertyObjects As List(Of cSubProperyObject)
        Get
            ' Each read builds a new list holding one tab that wraps this object.
            Dim retVal = New List(Of cSubProperyObject)
            Dim CSub As cTabProperties
            CSub = New cTabProperties(Me, "Properties")
            retVal.Add(CSub)
            Return retVal
        End Get
        Set(value As List(Of cSubProperyObject))

        End Set
    End Property

    ''' <summary>
    ''' The tab sends every edit to the parent's properties, so a value the parent rejects is simply
    ''' not stored.
    ''' </summary>
    <TypeConverter(GetType(cTabProperties.PropertyNameSorter))>
    Private Class cTabProperties : Inherits cSubProperyObjectPiping
        Private _Parent As cPipeBentSharply

        <Browsable(False)>
        Overloads Property Parent As cPipeBentSharply
            Get
                Return _Parent
            End Get
            Set(value As cPipeBentSharply)
                _Parent = value
            End Set
        End Property

        ''' <summary>
        ''' UpdateBrowsableProperties runs in the constructor, so the visibility of the
        ''' end-thickening fields follows the parent's flag at the moment the tab is created.
        ''' </summary>
        Sub New(inObj As cPipeBentSharply, inCap As String)
            Parent = inObj
            Caption = inCap
            UpdateBrowsableProperties()
        End Sub

        <cModelNamed.cCategory("General\4")>
        <cDisplayName("Name")>
        <cModelNamed.cDescription("Name to identify the component in the sub model.")>
        <Browsable(True), [ReadOnly](False)>
        Public Overrides Property Name As String
            Get
                Return Parent.Name
            End Get
            Set(value As String)
                Parent.Name = value
            End Set
        End Property

        ''' <summary>
        ''' Under the property grid's ShouldSerialize convention, returning False makes the grid
        ''' treat the value as not changed from default. The other ShouldSerialize functions follow
        ''' the same pattern.
        ''' </summary>
        Private Function ShouldSerializeName() As Boolean
            Return False
        End Function


        <cModelNamed.cCategory("Dimensions\2")>
        <cDisplayName("Diameter, D")>
        <cModelNamed.cDescription("Diameter of the pipe. Limited by the pipe thickness, angle and lengths.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(cGlobalConverter))>
        <Browsable(True), [ReadOnly](False)>
        Public Property Diameter As Double
            Get
                Return Parent.Diameter
            End Get
            Set(value As Double)
                ' The parent's checks against thickness, angle and both lengths apply here, so an
                ' out-of-range entry leaves the old diameter in place.
                Parent.Diameter = value
            End Set
        End Property

        Private Function ShouldSerializeDiameter() As Boolean
            Return False
        End Function


        <cModelNamed.cCategory("Dimensions\2")>
        <cDisplayName("Length, L1")>
        <cModelNamed.cDescription("Length of the first segment. Limited by angle and diameter.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(cGlobalConverter))>
        <Browsable(True), [ReadOnly](False)>
        Public Property Length1 As Double
            Get
                Return Parent.Length1
            End Get
            Set(value As Double)
                Parent.Length1 = value
            End Set
        End Property

        Private Function ShouldSerializeLength1() As Boolean
            Return False
        End Function


        <cModelNamed.cCategory("Dimensions\2")>
        <cDisplayName("Length, L2")>
        <cModelNamed.cDescription("Length of the second segment. Limited by angle and diameter.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(cGlobalConverter))>
        <Browsable(True), [ReadOnly](False)>
        Public Property Length2 As Double
            Get
                Return Parent.Length2
            End Get
            Set(value As Double)
                Parent.Length2 = value
            End Set
        End Property

        Private Function ShouldSerializeLength2() As Boolean
            Return False
        End Function


        <cModelNamed.cCategory("Dimensions\2")>
        <cDisplayName("Pipe Thickness")>
        <cModelNamed.cDescription("Thickness of the pipe. Limited by the diameter.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(cGlobalConverter))>
        <Browsable(True), [ReadOnly](False)>
        Public Property Thickness As Double
            Get
                Return Parent.Thickness
            End Get
            Set(value As Double)
                Parent.Thickness = value
            End Set
        End Property

        Private Function ShouldSerializeThickness() As Boolean
            Return False
        End Function

        <cModelNamed.cCategory("Dimensions\2")>
        <cDisplayName("Angle, T")>
        <cModelNamed.cDescription("Angle of the bend. Not more than 160 degrees.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(cGlobalConverter))>
        <cUnit(cDisplayUnit.eType.Angle)>
        <Browsable(True), [ReadOnly](False)>
        Public Property Angle As Double
            Get
                Return Parent.Angle
            End Get
            Set(value As Double)
                ' Both the 160 degree limit and the leg-length check apply, so an entry may fall
                ' within range and still be rejected.
                Parent.Angle = value
            End Set
        End Property

        Private Function ShouldSerializeAngle() As Boolean
            Return False
        End Function


        <cModelNamed.cCategory("Meshing Options\1")>
        <cDisplayName("Number of Radial Meshes")>
        <cModelNamed.cDescription("Number of radial meshes. Must be at least 4 but not more than 64.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(cGlobalConverter))>
        <Browsable(True), [ReadOnly](False)>
        Public Property NumMeshRadial As Integer
            Get
                Return Parent.NumMeshRadial
            End Get
            Set(value As Integer)
                ' The value goes straight to the parent's NumMeshRadial, which GetLocalMesh uses
                ' to count the rings.
                Parent.NumMeshRadial = value
            End Set
        End Property

        Private Function ShouldSerializeNumMeshRadial() As Boolean
            Return False
        End Function

        <cModelNamed.cCategory("Meshing Options\1")>
        <cDisplayName("Mesh Size Along Length")>
        <cModelNamed.cDescription("Mesh size along length. Default is 10% of length L1 or L2, whichever is less.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(cGlobalConverter))>
        <Browsable(True), [ReadOnly](False)>
        Public Property MeshSizeLong As Double
            Get
                Return Parent.MeshSizeLong
            End Get
            Set(value As Double)
                ' GetLocalMesh uses this size to count the elements along each leg. Changing a leg
                ' length afterwards does not change this value.
                Parent.MeshSizeLong = value
            End Set
        End Property

        Private Function ShouldSerializeMeshSizeLong() As Boolean
            Return False
        End Function


        <cModelNamed.cCategory("Meshing Options\1")>
        <cDisplayName("Has End Thickening")>
        <cModelNamed.cDescription("Has end thickening.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(cYesNoTypeConverter))>
        <cUnit(cDisplayUnit.eType.Unitless)>
        <Browsable(False), [ReadOnly](False)>
        Public Property HaveEndThickining As Boolean
            Get
                Return Parent.HaveEndThickining
            End Get
            Set(value As Boolean)
                ' The flag is hidden from the grid, but it decides whether the next two properties
                ' are shown.
                Parent.HaveEndThickining = value
            End Set
        End Property

        Private Function ShouldSerializeHaveEndThickining() As Boolean
            Return False
        End Function


        <cModelNamed.cCategory("Meshing Options\1")>
        <cDisplayName("End Thickness")>
        <cModelNamed.cDescription("End thickness.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(cGlobalConverter))>
        <Browsable(False), [ReadOnly](False)>
        Public Property EndThickness As Double
            Get
                Return Parent.EndThickness
            End Get
            Set(value As Double)
                Parent.EndThickness = value
            End Set
        End Property

        Private Function ShouldSerializeEndThickness() As Boolean
            Return False
        End Function


        <cModelNamed.cCategory("Meshing Options\1")>
        <cDisplayName("Thickened Length")>
        <cModelNamed.cDescription("Thickened length.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(cGlobalConverter))>
        <Browsable(False), [ReadOnly](False)>
        Public Property ThickenedLength As Double
            Get
                Return Parent.ThickenedLength
            End Get
            Set(value As Double)
                Parent.ThickenedLength = value
            End Set
        End Property

        Private Function ShouldSerializeThickenedLength() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' EndThickness and ThickenedLength are shown only while HaveEndThickining is True and
        ''' hidden otherwise.
        ''' </summary>
        Friend Overrides Sub UpdateBrowsableProperties()
            MyBase.UpdateBrowsableProperties()
            If Me.HaveEndThickining Then
                SetBrowsable("EndThickness", True)
                SetBrowsable("ThickenedLength", True)
            Else
                SetBrowsable("EndThickness", False)
                SetBrowsable("ThickenedLength", False)
            End If
        End Sub
        Public Class cDisplayNameAttribute : Inherits cDisplayNameAttributeBase

            Protected Overrides ReadOnly Property MyType As Type
                Get
                    Return GetType(cTabProperties)
                End Get
            End Property
            Public Sub New(ByVal DisplayText As String)
                MyBase.New(DisplayText)
            End Sub

        End Class
        Public Class PropertyNameSorter : Inherits cPropertyNameSorterBase
            Public Sub New()
                MyBase.New()
                ' Each lambda names its property through an expression rather than a string
                ' literal, so this order can list only properties that exist on cTabProperties.
                SortOrder = {GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Diameter),
                             GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Length1),
                             GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Length2),
                             GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Thickness),
                             GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Angle),
                             GetPropertyName(Of cTabProperties, Integer)(Function(obj) obj.NumMeshRadial),
                             GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.MeshSizeLong),
                             GetPropertyName(Of cTabProperties, Boolean)(Function(obj) obj.HaveEndThickining),
                             GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.EndThickness),
                             GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.ThickenedLength)}
            End Sub
        End Class

    End Class

    Public Class PropertyNameSorter : Inherits cPropertyNameSorterBase
        Public Sub New()
            MyBase.New()
            ' An empty array gives the outer class no ordered properties of its own.
            SortOrder = {}
        End Sub
    End Class
End Class
