' Models frame members as two end points with start and end cross sections, a section record,
' material id, springs, offsets and group names. A list type applies a move or matrix transform to
' every frame. A frame counts as non-prismatic when its two end sections differ. For display it
' becomes a fixed-size light blue cylinder whose ends can widen a shared bounding box.
' cSAPFrameProps adds a section record only when its name is new and hands back the name that was
' used.
Option Explicit On

Imports ZENLELIX.NAUtil.Gr3D

Public Class cSAPFrame
  Private mName As String
  Private mProp As cSAPFrameProp
  Private mMaterialID As String
  Private mKspring As Double
  Private mStartXs As cFrameSection
  Private mEndXs As cFrameSection
  Private mShearSpring As Double
  Public XSAngle As Double
  Public Pt1 As cSAPPoint
  Public Pt2 As cSAPPoint
  Public Offseti As Double
  Public Offsetj As Double
  Public II() As Boolean
  Public JJ() As Boolean
  Public StartValue() As Double
  Public EndValue() As Double
  Public Groups As List(Of String)

  Public Sub New()
  End Sub

  ''' <summary>
  ''' Uses the same section object for both ends, so IsNonPrismatic compares the section with
  ''' itself.
  ''' </summary>
  Public Sub New(inPt1 As cSAPPoint, inPt2 As cSAPPoint, inStartXs As cFrameSection)
    Pt1 = inPt1
    Pt2 = inPt2
    mStartXs = inStartXs
    mEndXs = inStartXs
  End Sub

  ''' <summary>
  ''' Start and end sections may differ here, which makes the frame tapered when IsSameWith reports
  ''' a difference.
  ''' </summary>
  Public Sub New(inPt1 As cSAPPoint, inPt2 As cSAPPoint, inStartXs As cFrameSection, inEndXs As cFrameSection)
    Pt1 = inPt1
    Pt2 = inPt2
    mStartXs = inStartXs
    mEndXs = inEndXs
  End Sub

  ''' <summary>
  ''' The result is the negation of the section comparison, and the end section is read through the
  ''' EndXs property, so StartXs must be set before this is called.
  ''' </summary>
  Public Function IsNonPrismatic() As Boolean
    Dim lReturn As Boolean
    lReturn = Not mStartXs.IsSameWith(EndXs)
    Return lReturn
  End Function

  Public Sub Transform(inMat As sMatrix)
    Pt1.Transform(inMat)
    Pt2.Transform(inMat)
  End Sub

  Public Sub Move(inDx As Double, inDy As Double, inDz As Double)
    Pt1.Move(inDx, inDy, inDz)
    Pt2.Move(inDx, inDy, inDz)
  End Sub

  Public Sub AddGroup(inName As String)
    If Groups Is Nothing Then Groups = New List(Of String)
    Groups.Add(inName)
  End Sub

  ''' <summary>
  ''' Unlike a cable, the cylinder diameter is always 0.2, whatever the frame's cross section.
  ''' </summary>
  Public Function GetGeometicMesh(inDS As cDisplaySettings) As cGMEntities

    Dim lDia As Double = 0.2
    Dim lCyn As New sCylinder(lDia, Pt1.ToPoint3D, Pt2.ToPoint3D)
    Dim lGM As cGMEntities = lCyn.GetGlobalMesh(inDS.MeshPrefs, 0, 0)
    lGM.AssignColor(System.Drawing.Color.LightBlue.ToArgb)
    Return lGM

  End Function

  Public Sub UpdateBounds(ByRef inB As sBounds3D)
    Pt1.UpdateBounds(inB)
    Pt2.UpdateBounds(inB)
  End Sub

  Public Property StartXs As cFrameSection
    Get
      StartXs = mStartXs
    End Get
    Set(value As cFrameSection)
      mStartXs = value
    End Set
  End Property

  Public Property EndXs As cFrameSection
    Get
      EndXs = mEndXs
    End Get
    Set(value As cFrameSection)
      mEndXs = value
    End Set
  End Property

  ''' <summary>
  ''' Reads and writes the first end point's X directly, so the edit reaches the shared point
  ''' object.
  ''' </summary>
  Public Property X1() As Double
    Get
      X1 = Pt1.X
    End Get
    Set(value As Double)
      Pt1.X = value
    End Set
  End Property

  Public Property Y1() As Double
    Get
      Y1 = Pt1.Y
    End Get
    Set(value As Double)
      Pt1.Y = value
    End Set
  End Property

  Public Property Z1() As Double
    Get
      Z1 = Pt1.Z
    End Get
    Set(value As Double)
      Pt1.Z = value
    End Set
  End Property

  Public Property X2() As Double
    Get
      X2 = Pt2.X
    End Get
    Set(value As Double)
      Pt2.X = value
    End Set
  End Property

  Public Property Y2() As Double
    Get
      Y2 = Pt2.Y
    End Get
    Set(value As Double)
      Pt2.Y = value
    End Set
  End Property

  Public Property Z2() As Double
    Get
      Z2 = Pt2.Z
    End Get
    Set(value As Double)
      Pt2.Z = value
    End Set
  End Property

  Public Property Name() As String
    Get
      Name = mName
    End Get
    Set(value As String)
      mName = value
    End Set
  End Property

  Public Property FrameProp() As cSAPFrameProp
    Get
      FrameProp = mProp
    End Get
    Set(value As cSAPFrameProp)
      mProp = value
    End Set
  End Property


  Public Property MaterialID() As String
    Get
      MaterialID = mMaterialID
    End Get
    Set(value As String)
      mMaterialID = value
    End Set
  End Property

  Public Property KSpring() As Double
    Get
      KSpring = mKspring
    End Get
    Set(value As Double)
      mKspring = value
    End Set
  End Property

  Public Property ShearSpring() As Double
    Get
      ShearSpring = mShearSpring
    End Get
    Set(value As Double)
      mShearSpring = value
    End Set
  End Property

End Class

''' <summary>
''' The array fields are not sized here, so whoever fills them has to allocate them first. Add on
''' the list type sets only usage, shape, name and the two dimensions.
''' </summary>
Public Class cSAPFrameProp
  Public SectionType As eFrameSectionTypes
  Public Name As String
  Public MatUsage As eStandardMatUsage
  Public MatProp As cSAPMaterial
  Public T3 As Double
  Public T2 As Double
  Public WallT As Double 'for I shape
  Public NonPrismatic As Boolean
  Public ItemCount As Integer
  Public StartSec() As String
  Public EndSec() As String
  Public MyLength() As Double
  Public MyType() As Integer
  Public EI33() As Integer
  Public EI22() As Integer
  Public CardinalPoint As Integer
  Public Offset1() As Double
  Public Offset2() As Double

  Public Sub New()

  End Sub

End Class

Public Class cSAPFrameProps
  Inherits List(Of cSAPFrameProp)
  Public Sub New()
    MyBase.New
  End Sub

  ''' <summary>
  ''' Returns the name rather than the record. An empty name becomes "XS1", and an existing name
  ''' leaves its record untouched, so calling Add("", ...) twice creates "XS1" once and returns
  ''' "XS1" both times. Section data is taken from inXS1 only: shape, width into T2 and depth into
  ''' T3.
  ''' </summary>
  Public Function Add(inName As String, inMatType As eStandardMatUsage, inXS1 As cFrameSection, inXS2 As cFrameSection) As String
    If inName = "" Then inName = "XS1"
    Dim lTestName As String = inName
    Dim lNameExists As Boolean = False

    For Each lFP As cSAPFrameProp In Me
      If lFP.Name = lTestName Then lNameExists = True : Exit For
    Next

    If lNameExists = False Then
      Dim lProp As New cSAPFrameProp
      lProp.MatUsage = inMatType
      lProp.SectionType = inXS1.Shape
      lProp.T2 = inXS1.TotalB
      lProp.T3 = inXS1.TotalD
      lProp.Name = inName
      MyBase.Add(lProp)
    End If
    Return lTestName
  End Function

End Class

Public Class cSAPFrames
  Inherits List(Of cSAPFrame)

  Public Sub New()
    MyBase.New
  End Sub

  ''' <summary>
  ''' The body is empty, so calling it leaves the frames and the model as they were.
  ''' </summary>
  Public Sub UpdateFrameProps(inMod As cSapModel)

  End Sub

  Public Sub Transform(inMat As sMatrix)
    For i = 0 To Count - 1
      Me.Item(i).Transform(inMat)
    Next
  End Sub

  Public Sub Move(inDx As Double, inDy As Double, inDz As Double)
    For i = 0 To Count - 1
      Me.Item(i).Move(inDx, inDy, inDz)
    Next
  End Sub

End Class
