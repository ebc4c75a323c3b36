' Models a joint of one main pipe with two branch pipes, defined by diameters, wall thicknesses,
' four lengths and branch angles, and builds its mesh from those values. Defaults are scaled by
' xApp.ApproxLFactor. The setters silently reject values that break the diameter, thickness or
' angle relations, and each check reads the other current fields, so the order in which values are
' set decides what is accepted. WriteSelf and ReadSelf store the fields in one fixed order. The
' nested cTabProperties class exposes the values to a property grid by forwarding every get and
' set to the parent, so the parent's checks apply to grid edits too.
Imports System.ComponentModel
Imports ZENLELIX.ZenvoTia

''' <summary>
''' The converter is the outer PropertyNameSorter, whose SortOrder is empty, so this attribute gives
''' the outer object no explicit property order.
''' </summary>
<TypeConverter(GetType(cConnectionPipePipe2.PropertyNameSorter))>
<cClassIDAttribute("9ff337ca-e9bb-4417-bf83-2c1467b0a87d")>
Public Class cConnectionPipePipe2
  Inherits cTemplateComponent

  ''' <summary>
  ''' WriteSelf writes this number, and ReadSelf rejects any stream whose version is zero, negative
  ''' or above it. Own fields are read only from version 2 onward.
  ''' </summary>
  Private Const s_ClassVersion As Integer = 2

  ''' <summary>
  ''' Diameters are full diameters; GetLocalMesh halves them before meshing. The angle fields are in
  ''' degrees, as MaxDia2ForAngle converts m_Angle2 with DegToRad.
  ''' </summary>
  Private m_MainDia As Double
  Private m_MainLen1 As Double
  Private m_MainLen2 As Double
  Private m_MainThickness As Double
  Private m_BranchDia As Double
  Private m_BranchThickness As Double
  Private m_Branch1Len As Double
  Private m_Branch2Len As Double
  Private m_Angle As Double
  Private m_Angle1 As Double
  Private m_Angle2 As Double


  ''' <summary>
  ''' Builds a component with the default geometry by running Initialize.
  ''' </summary>
  Public Sub New()
    Me.New(True)
  End Sub

  ''' <summary>
  ''' MyBase.New(False) skips the base setup, and this constructor runs Initialize only on request.
  ''' With DoInitialize False the fields keep their zero values until something assigns them.
  ''' </summary>
  Public Sub New(DoInitialize As Boolean)
    MyBase.New(False)

    If DoInitialize Then
      Initialize()
    End If

  End Sub

  ''' <summary>
  ''' Copy constructor used by Clone. InitializeMeFrom copies the base data first and then the
  ''' eleven geometry fields.
  ''' </summary>
  Public Sub New(value As cConnectionPipePipe2)
    MyBase.New(False)
    Me.InitializeMeFrom(value)
  End Sub

  ''' <summary>
  ''' When inValue is a cConnectionPipePipe2, every geometry field is copied from it. When it is
  ''' Nothing or some other type, the name, image, category, default sizes and mesh length are reset
  ''' instead.
  ''' </summary>
  Protected Overrides Sub InitializeMeFrom(inValue As ZenvoTia.cModelBase)
    MyBase.InitializeMeFrom(inValue)

    Dim ResetVars As Boolean = True
    If Not (inValue Is Nothing) Then
      Dim CompToCopy As cConnectionPipePipe2 = TryCast(inValue, cConnectionPipePipe2)
      If Not (CompToCopy Is Nothing) Then
        ResetVars = False

        Me.m_MainDia = CompToCopy.m_MainDia
        Me.m_MainLen1 = CompToCopy.m_MainLen1
        Me.m_MainLen2 = CompToCopy.m_MainLen2
        Me.m_MainThickness = CompToCopy.m_MainThickness
        Me.m_BranchDia = CompToCopy.m_BranchDia
        Me.m_BranchThickness = CompToCopy.m_BranchThickness
        Me.m_Branch1Len = CompToCopy.m_Branch1Len
        Me.m_Branch2Len = CompToCopy.m_Branch2Len
        Me.m_Angle = CompToCopy.m_Angle
        Me.m_Angle1 = CompToCopy.m_Angle1
        Me.m_Angle2 = CompToCopy.m_Angle2
      End If
    End If

    ' Defaults with ApproxLFactor = 1 are D1 = 12, D2 = 8, thickness 0.4, main lengths 24 and
    ' branch lengths 16. They satisfy the setter rules: 8 ≤ 0.75·12 = 9, 8 < about 10.08 allowed
    ' at 120°, and 120 lies inside the Angle2 band of about 87.8 to 272.2.
    If ResetVars Then
      Me.Name = eComponentConnections.ConnectionPipePipe2.ToString
      m_Image = eComponentConnections.ConnectionPipePipe2.ToString

      Me.m_MainDia = 12 * xApp.ApproxLFactor
      Me.m_MainLen1 = 24 * xApp.ApproxLFactor
      Me.m_MainLen2 = 24 * xApp.ApproxLFactor
      Me.m_MainThickness = 0.4 * xApp.ApproxLFactor
      Me.m_BranchDia = 8 * xApp.ApproxLFactor
      Me.m_BranchThickness = 0.4 * xApp.ApproxLFactor
      Me.m_Branch1Len = 16 * xApp.ApproxLFactor
      Me.m_Branch2Len = 16 * xApp.ApproxLFactor
      Me.m_Angle = 90
      Me.m_Angle1 = 0
      Me.m_Angle2 = 120
      Me.m_Category = eComponentCategories.Connections

      ' Takes the smallest of the four lengths. With the defaults that is 16·factor, so
      ' m_MeshSizeLong becomes 3.2·factor.
      Dim LMinimum As Double = Me.m_MainLen1
      If Me.m_MainLen2 < LMinimum Then LMinimum = Me.m_MainLen2
      If Me.m_Branch1Len < LMinimum Then LMinimum = Me.m_Branch1Len
      If Me.m_Branch2Len < LMinimum Then LMinimum = Me.m_Branch2Len
      ' This is set only on reset. Later changes to the lengths do not update the mesh size.
      Me.m_MeshSizeLong = 0.2 * LMinimum
    End If

  End Sub

  Public Overrides Function Clone() As cModelBase
    Return New cConnectionPipePipe2(Me)
  End Function

#Region "Properties"
  ''' <summary>
  ''' Diameter of the main pipe
  ''' </summary>
  ''' <value>
  ''' Must be greater than the pipe diameter.
  ''' </value>
  <Browsable(False)>
  Public Property MainDia() As Double
    Get
      Return Me.m_MainDia
    End Get
    Set(value As Double)
      ' All three conditions must hold, or the value is dropped without notice. With BranchDia =
      ' 8, the 0.8 rule needs value ≥ 10, and with thickness 0.4 it also needs value > 0.8. Angle2
      ' is not rechecked here. The BranchDia setter uses a tighter 0.75 limit, so an accepted
      ' MainDia of 10 would not let D2 = 8 be set again (10·0.75 = 7.5).
      If value >= Me.m_BranchDia AndAlso
        value > (Me.m_MainThickness * 2) AndAlso
        value * 0.8 >= Me.m_BranchDia Then
        Me.m_MainDia = value
      End If
    End Set
  End Property

  ''' <summary>
  ''' Length 1 of main pipe
  ''' </summary>
  <Browsable(False)>
  Public Property MainLen1() As Double
    Get
      Return Me.m_MainLen1
    End Get
    Set(value As Double)
      ' Any value is stored, including zero or negative, and m_MeshSizeLong is not recomputed.
      Me.m_MainLen1 = value
    End Set
  End Property

  ''' <summary>
  ''' Length 2 of main pipe
  ''' </summary>
  <Browsable(False)>
  Public Property MainLen2() As Double
    Get
      Return Me.m_MainLen2
    End Get
    Set(value As Double)
      Me.m_MainLen2 = value
    End Set
  End Property

  ''' <summary>
  ''' Thickness of the main pipe and all branchs
  ''' </summary>
  ''' <value>
  ''' Must be less than half of the diameter.
  ''' </value>
  <Browsable(False)>
  Public Property MainThickness() As Double
    Get
      Return Me.m_MainThickness
    End Get
    Set(value As Double)
      ' Thickness must be strictly less than half of D1: with D1 = 12, 5.99 is accepted and 6 is
      ' ignored. BranchThickness is checked separately against D2.
      If (value * 2) < Me.m_MainDia Then
        Me.m_MainThickness = value
      End If
    End Set
  End Property

  ''' <summary>
  ''' Diameter of the branch pipe
  ''' </summary>
  ''' <value>
  ''' Must be smaller than the outer diameter of main pipe, at least twice the thickness and must be large enough
  ''' to fit branchs of a minimum allowed angle between them
  ''' </value>
  <Browsable(False)>
  Public Property BranchDia() As Double
    Get
      Return Me.m_BranchDia
    End Get
    Set(value As Double)
      ' With the defaults the caps are D1 = 12, 0.75·12 = 9 and about 10.08 from the angle, so 9
      ' binds. The lower bound is 2·0.4 = 0.8, exclusive. Every check uses the current D1,
      ' thickness and Angle2, so widen D1 or the angle before enlarging D2.
      If value <= Me.m_MainDia AndAlso
        value > (Me.m_BranchThickness * 2) AndAlso
        Me.m_MainDia * 0.75 >= value AndAlso
        value < Me.MaxDia2ForAngle Then
        Me.m_BranchDia = value
      End If
    End Set
  End Property

  ''' <summary>
  ''' Thickness of the branch pipe
  ''' </summary>
  <Browsable(False)>
  Public Property BranchThickness() As Double
    Get
      Return Me.m_BranchThickness
    End Get
    Set(value As Double)
      ' Strictly under half of D2: with D2 = 8, 3.99 passes and 4 is ignored.
      If (value * 2) < Me.m_BranchDia Then
        Me.m_BranchThickness = value
      End If
    End Set
  End Property

  ''' <summary>
  ''' Length 1 of the first branch
  ''' </summary>
  <Browsable(False)>
  Public Property Branch1Len() As Double
    Get
      Return Me.m_Branch1Len
    End Get
    Set(value As Double)
      ' Stored without checks, and the mesh size is not recomputed.
      Me.m_Branch1Len = value
    End Set
  End Property

  ''' <summary>
  ''' Length 2 of the branch
  ''' </summary>
  <Browsable(False)>
  Public Property Branch2Len() As Double
    Get
      Return Me.m_Branch2Len
    End Get
    Set(value As Double)
      Me.m_Branch2Len = value
    End Set
  End Property

  ''' <summary>
  ''' Angle between 2 branchs
  ''' </summary>
  <Browsable(False)>
  Public Property Angle() As Double
    Get
      Return Me.m_Angle
    End Get
    Set(value As Double)
      ' Stored without checks. Only Angle1 and Angle2 reach the mesher in GetLocalMesh.
      Me.m_Angle = value
    End Set
  End Property

  ''' <summary>
  ''' Angle of Branch1 in relation to Axis1 
  ''' </summary>
  <Browsable(False)>
  Public Property Angle1() As Double
    Get
      Return Me.m_Angle1
    End Get
    Set(value As Double)
      ' Stored without checks. It is handed to the mesher as the first branch angle.
      Me.m_Angle1 = value
    End Set
  End Property

  ''' <summary>
  ''' Angle of Branch2 in relation to Axis1 
  ''' </summary>
  ''' <value>
  ''' Must be greater than 0 and less than 360. According to the diameter of branch1 and branch2
  ''' </value>
  <Browsable(False)>
  Public Property Angle2() As Double
    Get
      Return Me.m_Angle2
    End Get
    Set(value As Double)
      ' Both bounds are exclusive and follow from the current D2/D1 ratio. At 8/12 the open range
      ' is about 87.8° to 272.2°, so 87 and 273 are ignored while 90 and 270 are kept.
      If value > Me.MinAngle2ForDia2 And value < Me.MaxAngle2ForDia2 Then
        Me.m_Angle2 = value
      End If
    End Set
  End Property
#End Region

  ''' <summary>
  ''' Upper bound for D2 at the current Angle2. Angles over 180 are taken as 360 minus the angle
  ''' before use. The result is divided by 2.1 and D1 * sin of it is returned. For 120: 57.1
  ''' degrees, sin about 0.840, times 12 gives about 10.08. For 240: 120 is used, giving the same
  ''' 10.08.
  ''' </summary>
  Private Function MaxDia2ForAngle() As Double
    Dim angleDeg As Double = Me.m_Angle2
    If Me.m_Angle2 > 180 Then
      angleDeg = 360 - Me.m_Angle2
    End If
    angleDeg = angleDeg / 2.1

    ' An Angle2 of 0 or 360 gives sin 0, so the limit is 0 and the BranchDia setter rejects every
    ' positive diameter.
    Return Me.m_MainDia * Math.Sin(xApp.DegToRad(angleDeg))
  End Function

  Private Function MinAngle2ForDia2() As Double
    ' The ratio D2/D1 is the sine of the half-angle each branch takes up. If D2 exceeds D1, or D1
    ' is zero, Asin yields NaN and both Angle2 comparisons come out False, so Angle2 cannot
    ' change.
    Dim halfAngle As Double = Math.Asin(Me.m_BranchDia / Me.m_MainDia)
    ' Doubles the half-angle and adds a 5% margin. For 8/12: asin ≈ 41.81°, times 2 times 1.05
    ' gives about 87.8°.
    MinAngle2ForDia2 = xApp.RadToDeg(halfAngle * 2 * 1.05)
  End Function

  Private Function MaxAngle2ForDia2() As Double
    Dim halfAngle As Double = Math.Asin(Me.m_BranchDia / Me.m_MainDia)
    ' Mirrors the lower limit about 180°: 360 − 87.8 = 272.2, keeping the branches the same margin
    ' apart from the other side.
    MaxAngle2ForDia2 = 360 - xApp.RadToDeg((halfAngle * 2) * 1.05)
  End Function

#Region "  Stream Out Overrides"

  ''' <summary>
  ''' The read order must mirror WriteSelf: start, version, base data, own fields, end.
  ''' </summary>
  Protected Overrides Sub ReadSelf(stream As ZenvoTia.IStreamRead)
    ' A missing stream raises the framework's not-initialized exception before anything is read.
    If stream Is Nothing Then
      Throw New cException(cException.eType.IsNotInitialized)
    End If

    Dim str As IStreamRead = stream

    ' ReadStart and ReadEnd bracket this object's block and must pair with WriteStart and WriteEnd
    ' in WriteSelf.
    str.ReadStart()

    Dim Version As Integer
    str.Read(NameOf(s_ClassVersion), Version)
    ' Rejects versions written by a newer class as well as zero or negative values, before any
    ' base data is consumed.
    If Version <= 0 OrElse Version > s_ClassVersion Then
      Throw New cException(cException.eType.VersionNotSupported)
    End If

    Select Case Version
      Case Is <= s_ClassVersion
        ' Base data sits between the version and the own fields in the stream, so it must be read
        ' here before them.
        MyBase.ReadSelf(stream)
        ' Version 1 streams hold no own fields, so the current field values stay untouched. The
        ' key names must match those written in WriteSelf.
        If Version >= 2 Then
          ' The fields are assigned directly, not through the setters, so stored values skip the
          ' range checks.
          str.Read("MainDia", m_MainDia) : str.Read("MainLen1", m_MainLen1) : str.Read("MainLen2", m_MainLen2) : str.Read("MainThickness", m_MainThickness)
          str.Read("BranchDia", m_BranchDia) : str.Read("BranchThickness", m_BranchThickness) : str.Read("Branch1Len", m_Branch1Len) : str.Read("Branch2Len", m_Branch2Len)
          str.Read("Angle", m_Angle) : str.Read("Angle1", m_Angle1) : str.Read("Angle2", m_Angle2)
        End If
      Case Else
        Throw New cException(cException.eType.VersionNotSupported)
    End Select

    str.ReadEnd()

  End Sub

  ''' <summary>
  ''' The type name, the class version, the base data and then this component's own fields are
  ''' written.
  ''' </summary>
  Protected Overrides Sub WriteSelf(stream As ZenvoTia.IStreamWrite)
    If stream Is Nothing Then
      Throw New cException(cException.eType.IsNotInitialized)
    End If

    ' The block is tagged with the runtime type name, and the class version follows it.
    stream.WriteStart(Me.GetType().ToString)
    stream.Write(NameOf(s_ClassVersion), s_ClassVersion)

    With stream
      ' The base data goes between the version and the own fields, the same order ReadSelf
      ' expects. Swapping steps here or there would misalign every value that follows.
      MyBase.WriteSelf(stream)
      ' The key names and their order here must stay in step with the reads in ReadSelf.
      .Write("MainDia", m_MainDia) : .Write("MainLen1", m_MainLen1) : .Write("MainLen2", m_MainLen2) : .Write("MainThickness", m_MainThickness)
      .Write("BranchDia", m_BranchDia) : .Write("BranchThickness", m_BranchThickness) : .Write("Branch1Len", m_Branch1Len) : .Write("Branch2Len", m_Branch2Len)
      .Write("Angle", m_Angle) : .Write("Angle1", m_Angle1) : .Write("Angle2", m_Angle2)
    End With
    stream.WriteEnd()

  End Sub

#End Region

  Protected Overrides Function GetLocalMesh() As NAUtil.Gr3D.cGMEntities
    ' The mesher is given radii: these locals hold half of each stored diameter, e.g. 6 and 4 for
    ' the defaults.
    Dim MainDia As Double = Me.m_MainDia / 2
    Dim BranchDia As Double = Me.m_BranchDia / 2

    ' Mesh density comes from inherited fields: the radial count and the length-wise size set at
    ' reset or edited through the tab.
    Return xMeshing.MeshBigPipeTwoSmallPipesJoint(MainDia, BranchDia, Me.m_MainLen1, Me.m_MainLen2,
                                                  Me.m_Branch1Len, Me.m_Branch2Len,
                                                  Me.m_Angle1, Me.m_Angle2,
                                                  Me.m_NumMeshRadial, Me.m_MeshSizeLong,
                                                  Me.m_MainThickness, Me.m_BranchThickness)
  End Function



#Region "Sub-Property Objects"
  ''' <summary>
  ''' Hidden from the grid itself. Its getter hands out the tab object that carries the editable
  ''' values.
  ''' </summary>
  <Browsable(False)>
  Public Overrides Property SubPropertyObjects As List(Of cSubProperyObject)
    Get
      ' A new list and a new tab bound to this object are built on each read, so tabs hold no
      ' state of their own and every edit lands in the parent.
      Dim lst As New List(Of cSubProperyObject)
      lst.Add(New cTabProperties(Me, "Properties"))
      Return lst
    End Get
    Set(value As List(Of cSubProperyObject))
      'Nothing to do here.
      'Leave it so that it can not be used to set the values.
    End Set
  End Property

#End Region

#Region "Descriptors"

  ''' <summary>
  ''' Sorter for the outer object. An empty SortOrder gives no explicit order.
  ''' </summary>
  Public Class PropertyNameSorter
    Inherits cPropertyNameSorterBase

    Public Sub New()

      Me.SortOrder = New String() {}


    End Sub
  End Class

  ''' <summary>
  ''' Each attribute class below overrides MyType to return this component type, so the base
  ''' attribute works against cConnectionPipePipe2.
  ''' </summary>
  Public Class cDescriptionAttribute
    Inherits cDescriptionAttributeBase

    Public Sub New(Description As String)
      MyBase.New(Description)
    End Sub

    Protected Overrides ReadOnly Property MyType As Type
      Get
        Return GetType(cConnectionPipePipe2)
      End Get
    End Property

  End Class

  ''' <summary>
  ''' Category attribute bound to this type, with a localised description.
  ''' </summary>
  Public Class cCategoryAttribute
    Inherits cCategoryAttributeBase

    Public Sub New(CategoryData As String)
      MyBase.New(CategoryData)
    End Sub

    Protected Overrides ReadOnly Property MyType As Type
      Get
        Return GetType(cConnectionPipePipe2)
      End Get
    End Property

    Public ReadOnly Property Description As String
      Get
        ' Passes the raw category text and this type's full name to cI18N.GT.
        Return cI18N.GT(MyBase.Category, MyType.FullName)
      End Get
    End Property

  End Class

  Public Class cDisplayNameAttribute
    Inherits cDisplayNameAttributeBase
    Public Sub New(DisplayText As String)
      MyBase.New(DisplayText)
    End Sub

    Protected Overrides ReadOnly Property MyType As Type
      Get
        Return GetType(cConnectionPipePipe2)
      End Get
    End Property

  End Class

  ''' <summary>
  ''' Table attribute bound to this type; it passes its three arguments unchanged to the base.
  ''' </summary>
  Public Class cUserTableAttribute
    Inherits cUserTableAttributeBase

    Public Sub New(DefaultUserFieldName As String, ShowField As Boolean, Optional RepeatFieldAtTableBreaks As Boolean = False)
      MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
    End Sub

    Protected Overrides ReadOnly Property MyType As Type
      Get
        Return GetType(cConnectionPipePipe2)
      End Get
    End Property

  End Class

#End Region

#Region "Sub Tab Classes"
  ''' <summary>
  ''' Property-grid view of one parent component. It has no geometry fields of its own, so a value
  ''' the parent rejects simply stays at the old value on the next read.
  ''' </summary>
  <TypeConverter(GetType(cTabProperties.PropertyNameSorter))>
  Private Class cTabProperties
    Inherits cSubProperyObjectPiping

    ''' <summary>
    ''' The component whose values this tab reads and writes; the constructor sets it.
    ''' </summary>
    Private _Parent As cConnectionPipePipe2

    Protected Const CategoryMain As String = "Main Pipe\3"
    Protected Const CategoryBranch As String = "Branch Pipes\2"

    <Browsable(False)>
    Public Property Parent() As cConnectionPipePipe2
      Get
        Return Me._Parent
      End Get
      Set(value As cConnectionPipePipe2)
        Me._Parent = value
      End Set
    End Property

    ''' <summary>
    ''' Parent must be set before UpdateBrowsableProperties runs, because that reads
    ''' HaveEndThickining through Parent.
    ''' </summary>
    Public Sub New(inObj As cConnectionPipePipe2, inCap As String)
      MyBase.New()
      Me.Parent = inObj
      MyBase.Caption = inCap

      UpdateBrowsableProperties()

    End Sub

    ''' <summary>
    ''' Forwards the name to the parent component.
    ''' </summary>
    <Browsable(True), [ReadOnly](False)>
    <cModelNamed.cCategoryAttribute("General\4")>
    <cDisplayNameAttribute("Name")>
    <cModelNamed.cDescriptionAttribute("Name to identify the component in the sub model.")>
    Public Overrides Property Name() As String
      Get
        Return Me.Parent.Name
      End Get
      Set(value As String)
        Me.Parent.Name = value
      End Set
    End Property
    ''' <summary>
    ''' Returning False through the ComponentModel ShouldSerialize convention reports the value as
    ''' never needing to be persisted. Each ShouldSerialize function below does the same for its
    ''' property.
    ''' </summary>
    Private Function ShouldSerializeName() As Boolean
      Return False
    End Function

    ''' <summary>
    ''' Writes go through the parent's MainDia setter, so its limits against D2 and the thickness
    ''' apply here.
    ''' </summary>
    <Browsable(True), [ReadOnly](False)>
    <cModelNamed.cCategoryAttribute(CategoryMain)>
    <cDisplayNameAttribute("Main Diameter, D1")>
    <cModelNamed.cDescriptionAttribute("Diameter of the main pipe. Limited by the main pipe thickness.")>
    <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
    <TypeConverter(GetType(cGlobalConverter))>
    Public Property MainDia() As Double
      Get
        Return Me.Parent.MainDia
      End Get
      Set(value As Double)
        Me.Parent.MainDia = value
      End Set
    End Property
    Private Function ShouldSerializeMainDia() As Boolean
      Return False
    End Function

    <Browsable(True), [ReadOnly](False)>
    <cModelNamed.cCategoryAttribute(CategoryMain)>
    <cDisplayNameAttribute("Length1, L1")>
    <cModelNamed.cDescriptionAttribute("Length from the starting end of the main pipe to the connection point.")>
    <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
    <TypeConverter(GetType(cGlobalConverter))>
    Public Property MainLen1() As Double
      Get
        Return Me.Parent.MainLen1
      End Get
      Set(value As Double)
        Me.Parent.MainLen1 = value
      End Set
    End Property
    Private Function ShouldSerializeMainLen1() As Boolean
      Return False
    End Function

    <Browsable(True), [ReadOnly](False)>
    <cModelNamed.cCategoryAttribute(CategoryMain)>
    <cDisplayNameAttribute("Length2, L2")>
    <cModelNamed.cDescriptionAttribute("Length from the connection point to the end of the main line.")>
    <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
    <TypeConverter(GetType(cGlobalConverter))>
    Public Property MainLen2() As Double
      Get
        Return Me.Parent.MainLen2
      End Get
      Set(value As Double)
        Me.Parent.MainLen2 = value
      End Set
    End Property
    Private Function ShouldSerializeMainLen2() As Boolean
      Return False
    End Function

    ''' <summary>
    ''' Checked by the parent against half of D1 only.
    ''' </summary>
    <Browsable(True), [ReadOnly](False)>
    <cModelNamed.cCategoryAttribute(CategoryMain)>
    <cDisplayNameAttribute("Pipe Thickness")>
    <cModelNamed.cDescriptionAttribute("Thickness of the main pipe. Limited by the main pipe diameter.")>
    <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
    <TypeConverter(GetType(cGlobalConverter))>
    Public Property MainThickness() As Double
      Get
        Return Me.Parent.MainThickness
      End Get
      Set(value As Double)
        Me.Parent.MainThickness = value
      End Set
    End Property
    Private Function ShouldSerializeMainThickness() As Boolean
      Return False
    End Function

    ''' <summary>
    ''' The grid text names the 75% rule; the parent setter also enforces the thickness floor and
    ''' the angle cap.
    ''' </summary>
    <Browsable(True), [ReadOnly](False)>
    <cModelNamed.cCategoryAttribute(CategoryBranch)>
    <cDisplayNameAttribute("Pipe Diameter, D2")>
    <cModelNamed.cDescriptionAttribute("Diameter of the branch pipes. Should not be more than 75% of the main pipe diameter, and limited by the angle T2.")>
    <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
    <TypeConverter(GetType(cGlobalConverter))>
    Public Property BranchDia() As Double
      Get
        Return Me.Parent.BranchDia
      End Get
      Set(value As Double)
        Me.Parent.BranchDia = value
      End Set
    End Property
    Private Function ShouldSerializeBranchDia() As Boolean
      Return False
    End Function

    <Browsable(True), [ReadOnly](False)>
    <cModelNamed.cCategoryAttribute(CategoryBranch)>
    <cDisplayNameAttribute("Pipe Thickness")>
    <cModelNamed.cDescriptionAttribute("Thickness of the branch pipes. Limited by the pipe diameter.")>
    <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
    <TypeConverter(GetType(cGlobalConverter))>
    Public Property BranchThickness() As Double
      Get
        Return Me.Parent.BranchThickness
      End Get
      Set(value As Double)
        Me.Parent.BranchThickness = value
      End Set
    End Property
    Private Function ShouldSerializeBranchThickness() As Boolean
      Return False
    End Function

    ''' <summary>
    ''' L3 and L4 go unchecked into the parent, and the mesh size is not recomputed.
    ''' </summary>
    <Browsable(True), [ReadOnly](False)>
    <cModelNamed.cCategoryAttribute(CategoryBranch)>
    <cDisplayNameAttribute("Branch 1 Length, L3")>
    <cModelNamed.cDescriptionAttribute("Length of the first branch.")>
    <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
    <TypeConverter(GetType(cGlobalConverter))>
    Public Property Branch1Len() As Double
      Get
        Return Me.Parent.Branch1Len
      End Get
      Set(value As Double)
        Me.Parent.Branch1Len = value
      End Set
    End Property
    Private Function ShouldSerializeBranch1Len() As Boolean
      Return False
    End Function

    <Browsable(True), [ReadOnly](False)>
    <cModelNamed.cCategoryAttribute(CategoryBranch)>
    <cDisplayNameAttribute("Branch 2 Length, L4")>
    <cModelNamed.cDescriptionAttribute("Length of the second branch.")>
    <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
    <TypeConverter(GetType(cGlobalConverter))>
    Public Property Branch2Len() As Double
      Get
        Return Me.Parent.Branch2Len
      End Get
      Set(value As Double)
        Me.Parent.Branch2Len = value
      End Set
    End Property
    Private Function ShouldSerializeBranch2Len() As Boolean
      Return False
    End Function

    ''' <summary>
    ''' Only Angle2 is exposed in this tab; Angle and Angle1 are set in code or read from a stream.
    ''' </summary>
    <Browsable(True), [ReadOnly](False)>
    <cModelNamed.cCategoryAttribute(CategoryBranch)>
    <cDisplayNameAttribute("Angle, T")>
    <cModelNamed.cDescriptionAttribute("Angle of branch 2 in relation to Axis 1. Limited by the diameter of branch pipes.")>
    <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
    <TypeConverter(GetType(cGlobalConverter))>
    <cUnitAttribute(cDisplayUnit.eType.Angle)>
    Public Property Angle2() As Double
      Get
        Return Me.Parent.Angle2
      End Get
      Set(value As Double)
        Me.Parent.Angle2 = value
      End Set
    End Property
    Private Function ShouldSerializeAngle2() As Boolean
      Return False
    End Function

    ''' <summary>
    ''' Forwarded to the inherited NumMeshRadial on the parent; any limits come from that property.
    ''' </summary>
    <Browsable(True), [ReadOnly](False)>
    <cModelNamed.cCategoryAttribute("Meshing Options\1")>
    <cDisplayNameAttribute("Number of Radial Meshes")>
    <cModelNamed.cDescriptionAttribute("Number of radial meshes. Must be at least 4 but not more than 64.")>
    <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
    <TypeConverter(GetType(cGlobalConverter))>
    Public Property NumMeshRadial() As Integer
      Get
        Return Me.Parent.NumMeshRadial
      End Get
      Set(value As Integer)
        Me.Parent.NumMeshRadial = value
      End Set
    End Property
    Private Function ShouldSerializeNumMeshRadial() As Boolean
      Return False
    End Function

    ''' <summary>
    ''' The default named in the text is set only when the component is reset.
    ''' </summary>
    <Browsable(True), [ReadOnly](False)>
    <cModelNamed.cCategoryAttribute("Meshing Options\1")>
    <cDisplayNameAttribute("Mesh Size Along Length")>
    <cModelNamed.cDescriptionAttribute("Mesh size along length. Default is 20% of L1, L2, L3, or L4, whichever is less.")>
    <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
    <TypeConverter(GetType(cGlobalConverter))>
    Public Property MeshSizeLong() As Double
      Get
        Return Me.Parent.MeshSizeLong
      End Get
      Set(value As Double)
        Me.Parent.MeshSizeLong = value
      End Set
    End Property
    Private Function ShouldSerializeMeshSizeLong() As Boolean
      Return False
    End Function

    ''' <summary>
    ''' Starts hidden through its attribute; UpdateBrowsableProperties does not change it.
    ''' </summary>
    <Browsable(False), [ReadOnly](False)>
    <cModelNamed.cCategoryAttribute("Meshing Options\1")>
    <cDisplayNameAttribute("Has End Thickening")>
    <cModelNamed.cDescriptionAttribute("Has end thickening.")>
    <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
    <TypeConverter(GetType(cYesNoTypeConverter))>
    <cUnitAttribute(cDisplayUnit.eType.Text)>
    Public Property HaveEndThickining() As Boolean
      Get
        Return Me.Parent.HaveEndThickining
      End Get
      Set(value As Boolean)
        Me.Parent.HaveEndThickining = value
      End Set
    End Property
    Private Function ShouldSerializeHaveEndThickining() As Boolean
      Return False
    End Function

    ''' <summary>
    ''' Starts hidden and is shown only when UpdateBrowsableProperties finds HaveEndThickining True.
    ''' </summary>
    <Browsable(False), [ReadOnly](False)>
    <cModelNamed.cCategoryAttribute("Meshing Options\1")>
    <cDisplayNameAttribute("End Thickness")>
    <cModelNamed.cDescriptionAttribute("End thickness.")>
    <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
    <TypeConverter(GetType(cGlobalConverter))>
    Public Property EndThickness() As Double
      Get
        Return Me.Parent.EndThickness
      End Get
      Set(value As Double)
        Me.Parent.EndThickness = value
      End Set
    End Property
    Private Function ShouldSerializeEndThickness() As Boolean
      Return False
    End Function

    ''' <summary>
    ''' Same visibility rule as EndThickness.
    ''' </summary>
    <Browsable(False), [ReadOnly](False)>
    <cModelNamed.cCategoryAttribute("Meshing Options\1")>
    <cDisplayNameAttribute("Thickened Length")>
    <cModelNamed.cDescriptionAttribute("Thickened length.")>
    <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
    <TypeConverter(GetType(cGlobalConverter))>
    Public Property ThickenedLength() As Double
      Get
        Return Me.Parent.ThickenedLength
      End Get
      Set(value As Double)
        Me.Parent.ThickenedLength = value
      End Set
    End Property
    Private Function ShouldSerializeThickenedLength() As Boolean
      Return False
    End Function

    ''' <summary>
    ''' Runs the base update first, then shows or hides the two thickening values from the parent's
    ''' flag. The result holds until this method runs again.
    ''' </summary>
    Friend Overrides Sub UpdateBrowsableProperties()
      MyBase.UpdateBrowsableProperties()
      If Me.HaveEndThickining Then
        Me.SetBrowsable(NameOf(cTabProperties.EndThickness), True)
        Me.SetBrowsable(NameOf(cTabProperties.ThickenedLength), True)
      Else
        Me.SetBrowsable(NameOf(cTabProperties.EndThickness), False)
        Me.SetBrowsable(NameOf(cTabProperties.ThickenedLength), False)
      End If
    End Sub

    ''' <summary>
    ''' Shadows the outer cDisplayNameAttribute inside this class, so the display names on the tab
    ''' properties resolve against cTabProperties.
    ''' </summary>
    Public Class cDisplayNameAttribute
      Inherits cDisplayNameAttributeBase
      Public Sub New(DisplayText As String)
        MyBase.New(DisplayText)
      End Sub

      Protected Overrides ReadOnly Property MyType As Type
        Get
          Return GetType(cConnectionPipePipe2.cTabProperties)
        End Get
      End Property


    End Class


    ''' <summary>
    ''' Sets the grid order: main pipe, branch pipes, Angle2, mesh options, then end thickening.
    ''' </summary>
    Public Class PropertyNameSorter
      Inherits cPropertyNameSorterBase

      Public Sub New()

        ' Names come from lambdas through GetPropertyName, so renaming a tab property keeps this
        ' list in step.
        Me.SortOrder = New String() {
          Me.GetPropertyName(Of cConnectionPipePipe2.cTabProperties, Double)(Function(obj) obj.MainDia),
          Me.GetPropertyName(Of cConnectionPipePipe2.cTabProperties, Double)(Function(obj) obj.MainLen1),
          Me.GetPropertyName(Of cConnectionPipePipe2.cTabProperties, Double)(Function(obj) obj.MainLen2),
          Me.GetPropertyName(Of cConnectionPipePipe2.cTabProperties, Double)(Function(obj) obj.MainThickness),
          Me.GetPropertyName(Of cConnectionPipePipe2.cTabProperties, Double)(Function(obj) obj.BranchDia),
          Me.GetPropertyName(Of cConnectionPipePipe2.cTabProperties, Double)(Function(obj) obj.BranchThickness),
          Me.GetPropertyName(Of cConnectionPipePipe2.cTabProperties, Double)(Function(obj) obj.Branch1Len),
          Me.GetPropertyName(Of cConnectionPipePipe2.cTabProperties, Double)(Function(obj) obj.Branch2Len),
          Me.GetPropertyName(Of cConnectionPipePipe2.cTabProperties, Double)(Function(obj) obj.Angle2),
          Me.GetPropertyName(Of cConnectionPipePipe2.cTabProperties, Integer)(Function(obj) obj.NumMeshRadial),
          Me.GetPropertyName(Of cConnectionPipePipe2.cTabProperties, Double)(Function(obj) obj.MeshSizeLong),
          Me.GetPropertyName(Of cConnectionPipePipe2.cTabProperties, Boolean)(Function(obj) obj.HaveEndThickining),
          Me.GetPropertyName(Of cConnectionPipePipe2.cTabProperties, Double)(Function(obj) obj.EndThickness),
          Me.GetPropertyName(Of cConnectionPipePipe2.cTabProperties, Double)(Function(obj) obj.ThickenedLength)
        }
      End Sub
    End Class
  End Class
#End Region

End Class
