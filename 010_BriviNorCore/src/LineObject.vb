' A bridge component made of an ordered list of line sections. Every constructor goes through
' InitializeMeFrom, which either clones each section of a source LineObject or starts with an
' empty list. Width and depth are the largest values over all sections. The two Make methods turn
' a chosen section into an analysis frame between two points, and UpdateTreeView shows one child
' node per section.
#Region "Imports..."
Imports System.ComponentModel
Imports ZENLELIX.NAUtil.Common
Imports ZENLELIX.NAUtil.Gr3D
Imports ZENLELIX.NAUtil.Gr2D
Imports ZENLELIX.ZenvoTia
Imports System.Xml
Imports ZENLELIX.CSIAPI
Imports System.Windows.Forms
#End Region

Public Class LineObject
  Inherits cBridgeComponent

#Region "Constructors..."

  Public Sub New()
    Me.New(True)
  End Sub

  ''' <summary>
  ''' The base class is always built with False. Initialize runs only when DoInitialize is True, and
  ''' the parameterless constructor passes True.
  ''' </summary>
  Public Sub New(ByVal DoInitialize As Boolean) 'Ignore DoInitialize
    MyBase.New(False)
    If DoInitialize Then MyBase.Initialize()
  End Sub

  ''' <summary>
  ''' Copy constructor. InitializeMeFrom does all of the copying.
  ''' </summary>
  Public Sub New(ByVal value As LineObject)
    MyBase.New(False)
    Me.InitializeMeFrom(value)
  End Sub

  ''' <summary>
  ''' When inValue is a LineObject, each section is cloned, so the two objects share no section
  ''' instances. If the source's Sections is Nothing, this object's Sections is left untouched. For
  ''' Nothing or a non-LineObject input, Sections becomes a new empty list.
  ''' </summary>
  Protected Overrides Sub InitializeMeFrom(ByVal inValue As ZENLELIX.ZenvoTia.cModelBase)
    MyBase.InitializeMeFrom(inValue)
    Dim initialize_done = True
    Dim valueLineObject As LineObject
    If inValue IsNot Nothing Then
      valueLineObject = TryCast(inValue, LineObject)
      If valueLineObject IsNot Nothing Then
        initialize_done = False
        If valueLineObject.Sections IsNot Nothing Then
          Me.Sections = New List(Of LineObjectSection)
          For SCount = 0 To valueLineObject.Sections.Count - 1
            Me.Sections.Add(CType(valueLineObject.Sections.Item(SCount).Clone, LineObjectSection))
          Next
        End If
      End If
    End If
    If initialize_done Then
      'Initialize components default Values by creating new... and initializing
      Me.Sections = New List(Of LineObjectSection)
      InitializeDefaultValues() '  Initialize base default values
    End If

  End Sub

  Private Sub InitializeDefaultValues()
  End Sub

  ''' <summary>
  ''' Builds the clone through the copy constructor, so the sections are duplicated rather than
  ''' shared.
  ''' </summary>
  Public Overrides Function Clone() As ZENLELIX.ZenvoTia.cModelBase
    Dim my_clone As New LineObject(Me)
    Return my_clone
  End Function

#End Region

  ''' <summary>
  ''' GetMaxWidth and GetMaxDepth loop over this list without a Nothing check, while UpdateTreeView
  ''' allows Nothing.
  ''' </summary>
  Public Sections As List(Of LineObjectSection)


  ''' <summary>
  ''' Starts at 0, so an empty list gives 0 and negative widths never win. For example, section
  ''' widths 1.2 and 0.8 give 1.2.
  ''' </summary>
  Public Overridable Function GetMaxWidth() As Double
    Dim max_width = 0.0#
    For k = 0 To Me.Sections.Count - 1
      max_width = Math.Max(max_width, Me.Sections(k).GetMaxWidth())
    Next
    Return max_width
  End Function

  Public Overridable Function GetMaxDepth() As Double
    Dim max_depth = 0.0#
    For k = 0 To Me.Sections.Count - 1
      max_depth = Math.Max(max_depth, Me.Sections(k).GetMaxDepth())
    Next
    Return max_depth
  End Function

  ''' <summary>
  ''' Both ends use the same section, sized by inXS's maximum depth and width, so the frame is
  ''' uniform along its length. Me.StageGroup must be set before calling.
  ''' </summary>
  Public Overridable Function MakeFrameObject(ByVal inX1 As Double, ByVal inY1 As Double, ByVal inZ1 As Double, _
                              ByVal inX2 As Double, ByVal inY2 As Double, ByVal inZ2 As Double, _
                              ByVal inXS As LineObjectSection, ByVal inMod As cSapModel) As cSAPFrame

    Dim bp As New cSAPFrame
    With bp
      .Name = Me.Name
      .Pt1 = New cSAPPoint(inX1, inY1, inZ1)
      .Pt2 = New cSAPPoint(inX2, inY2, inZ2)
      .StartXs = New cFrameSection(Me.Name & "-XS", eStandardMatUsage.Transom, inXS.GetMaxDepth(), inXS.GetMaxWidth())
      .EndXs = New cFrameSection(Me.Name & "-XS", eStandardMatUsage.Transom, inXS.GetMaxDepth(), inXS.GetMaxWidth())
      ' The model supplies the frame property, keyed on the Transom usage and the two end
      ' sections.
      .FrameProp = inMod.GetFrameProperty(eStandardMatUsage.Transom, .StartXs, .EndXs)
      .XSAngle = 0.0#
      .AddGroup(Me.StageGroup.Name)
    End With
    Return bp
  End Function

  ''' <summary>
  ''' Same as MakeFrameObject, except it uses Rigid usage and the "-Rigid" name suffix, so its
  ''' property lookup is separate from the Transom one.
  ''' </summary>
  Public Overridable Function MakeRigidFrameObject(ByVal inX1 As Double, ByVal inY1 As Double, ByVal inZ1 As Double, _
                              ByVal inX2 As Double, ByVal inY2 As Double, ByVal inZ2 As Double, _
                              ByVal inXS As LineObjectSection, ByVal inMod As cSapModel) As cSAPFrame

    Dim bp As New cSAPFrame
    With bp
      .Name = Me.Name
      .Pt1 = New cSAPPoint(inX1, inY1, inZ1)
      .Pt2 = New cSAPPoint(inX2, inY2, inZ2)
      .StartXs = New cFrameSection(Me.Name & "-Rigid", eStandardMatUsage.Rigid, inXS.GetMaxDepth(), inXS.GetMaxWidth())
      .EndXs = New cFrameSection(Me.Name & "-Rigid", eStandardMatUsage.Rigid, inXS.GetMaxDepth(), inXS.GetMaxWidth())
      .FrameProp = inMod.GetFrameProperty(eStandardMatUsage.Rigid, .StartXs, .EndXs)
      .XSAngle = 0.0#
      .AddGroup(Me.StageGroup.Name)
    End With
    Return bp
  End Function

#Region "Constructor/Destructor..."

#Region "XML I/O..."

  ''' <summary>
  ''' Adds one child per non-Nothing section, using the section name as both key and text. Nothing
  ''' is added when inAddChildren is False.
  ''' </summary>
  Public Overrides Sub UpdateTreeView(inNode As System.Windows.Forms.TreeNode, Optional inAddChildren As Boolean = True)
    If inAddChildren AndAlso Sections IsNot Nothing Then
      For k = 0 To Sections.Count - 1
        If Sections(k) IsNot Nothing Then Me.AddToTreeNode(inNode, Sections(k).Name, Sections(k).Name, Sections(k))
      Next
    End If
  End Sub

  Private Function AddToTreeNode(inNode As TreeNode, inName As String, inText As String, inTag As Object) As TreeNode
    Dim aNode = inNode.Nodes.Add(inName, inText)
    aNode.Tag = inTag
    Return aNode
  End Function

#End Region


#End Region

#Region "Property Implementation for PropertyGrid editing..."

  ''' <summary>
  ''' Wraps the single SubPropertyObject in a list. With the default Nothing, the list holds one
  ''' Nothing entry rather than being empty. Assigning to the property has no effect.
  ''' </summary>
  <Browsable(False)> _
  Public Overrides Property SubPropertyObjects() As List(Of cSubProperyObject)
    Get
      Return New List(Of cSubProperyObject) From {Me.SubPropertyObject}
    End Get
    Set(ByVal value As List(Of cSubProperyObject))
      'nop
    End Set
  End Property

  Public Overrides Function SubPropertyObject() As cSubProperyObject
    'Override in inherited classes to provide access to SubPropertyObject as needed
    Return Nothing
  End Function

#End Region

End Class
