' Cable and frame members of the analysis model, each spanning two cSAPPoint ends, together with
' their property records and list types. Members keep references to their points, so Transform and
' Move change the points in place, and a point shared by several members is moved once per member
' that holds it. GetGeometicMesh turns a member into a light blue cylinder mesh for display, and
' UpdateBounds widens a caller's box by both ends. cSAPFrames and cSAPCables apply Transform and
' Move to each member in list order.
Imports System.Collections.Generic
Imports ZENLELIX.NAUtil
Imports ZENLELIX.NAUtil.Gr3D
Imports ZENLELIX.ZenvoTia

#If ZenleLixAPIV2 Then
Imports BelvoTec
#End If


Public Class cSAPCable
    Private mName As String
    Private mDiameter As Double

    Public CableProp As cSAPCableProp

    Public Pt1 As cSAPPoint
    Public Pt2 As cSAPPoint

    ''' <summary>
    ''' Stays Nothing until AddGroup creates it on first use.
    ''' </summary>
    Public Groups As List(Of String)

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Stores the point objects themselves, not copies.
    ''' </summary>
    Public Sub New(inPt1 As cSAPPoint, inPt2 As cSAPPoint, inDia As Double)
        Pt1 = inPt1
        Pt2 = inPt2
        Diameter = inDia
    End Sub

    ''' <summary>
    ''' Mutates both end points in place; Pt1 and Pt2 must be set, which the parameterless
    ''' constructor does not do.
    ''' </summary>
    Public Sub Transform(inMat As sMatrix)
        Pt1.Transform(inMat)
        Pt2.Transform(inMat)
    End Sub

    ''' <summary>
    ''' Translates both ends equally, keeping the cable's length.
    ''' </summary>
    Public Sub Move(inDx As Double, inDy As Double, inDz As Double)
        Pt1.Move(inDx, inDy, inDz)
        Pt2.Move(inDx, inDy, inDz)
    End Sub

    ''' <summary>
    ''' Creates the list lazily and appends without checking for duplicates, so adding a name twice
    ''' lists it twice.
    ''' </summary>
    Public Sub AddGroup(inName As String)
        If Groups Is Nothing Then Groups = New List(Of String)
        Groups.Add(inName)
    End Sub

    ''' <summary>
    ''' The cylinder's radius is half the Diameter, so a zero diameter gives no visible
    ''' thickness.
    ''' </summary>
    Public Function GetGeometicMesh(inDS As cDisplaySettings) As cGMEntities
        Dim cyl As New sCylinder(Diameter / 2, Pt1.ToPoint3D, Pt2.ToPoint3D)
        Dim ents = cyl.GetGlobalMesh(inDS.MeshPrefs, 0, 0)
        ' Every part of the mesh gets the same light blue, whatever inDS holds.
        ents.AssignColor(Drawing.Color.LightBlue.ToArgb)
        Return ents
    End Function

    ''' <summary>
    ''' Grows inB in place by both end points; inB must already hold a starting box, since the
    ''' points can only widen it.
    ''' </summary>
    Public Sub UpdateBounds(ByRef inB As sBounds3D)
        Pt1.UpdateBounds(inB)
        Pt2.UpdateBounds(inB)
    End Sub

    ''' <summary>
    ''' The coordinate properties read and write the end points directly, so setting X1 also moves
    ''' every other member that holds the same Pt1.
    ''' </summary>
    Public Property X1() As Double
        Get
            Return Pt1.X
        End Get
        Set(ByVal Value As Double)
            Pt1.X = Value
        End Set
    End Property

    Public Property Y1() As Double
        Get
            Return Pt1.Y
        End Get
        Set(ByVal Value As Double)
            Pt1.Y = Value
        End Set
    End Property

    Public Property Z1() As Double
        Get
            Return Pt1.Z
        End Get
        Set(ByVal Value As Double)
            Pt1.Z = Value
        End Set
    End Property

    Public Property X2() As Double
        Get
            Return Pt2.X
        End Get
        Set(ByVal Value As Double)
            Pt2.X = Value
        End Set
    End Property

    Public Property Y2() As Double
        Get
            Return Pt2.Y

        End Get
        Set(ByVal Value As Double)
            Pt2.Y = Value
        End Set
    End Property

    Public Property Z2() As Double
        Get
            Return Pt2.Z
        End Get
        Set(ByVal Value As Double)
            Pt2.Z = Value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return mName
        End Get
        Set(ByVal Value As String)
            mName = Value
        End Set
    End Property

    Public Property Diameter() As Double
        Get
            Return mDiameter
        End Get
        Set(ByVal Value As Double)
            mDiameter = Value
        End Set
    End Property
End Class


''' <summary>
''' Frame member between Pt1 and Pt2 with start and end sections; II, JJ, StartValue and EndValue
''' are public arrays that nothing here allocates.
''' </summary>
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
    ''' Passes inStartXs to both ends, so IsNonPrismatic compares a section with itself until EndXs
    ''' is reassigned.
    ''' </summary>
    Public Sub New(inPt1 As cSAPPoint, inPt2 As cSAPPoint, inStartXs As cFrameSection)
        Pt1 = inPt1
        Pt2 = inPt2
        mStartXs = inStartXs
        mEndXs = inStartXs
    End Sub

    ''' <summary>
    ''' Lets the two ends carry different sections, which IsNonPrismatic reports as True when
    ''' IsSameWith finds them different.
    ''' </summary>
    Public Sub New(inPt1 As cSAPPoint, inPt2 As cSAPPoint, inStartXs As cFrameSection, inEndXs As cFrameSection)
        Pt1 = inPt1
        Pt2 = inPt2
        mStartXs = inStartXs
        mEndXs = inEndXs
    End Sub

    ''' <summary>
    ''' Compares the start and end sections through IsSameWith; StartXs must be set, or the call
    ''' fails on Nothing.
    ''' </summary>
    Public Function IsNonPrismatic() As Boolean
        Return Not mStartXs.IsSameWith(EndXs)
    End Function

    Public Sub Transform(inMat As sMatrix)
        Pt1.Transform(inMat)
        Pt2.Transform(inMat)
    End Sub

    ''' <summary>
    ''' Adds the same offset to both ends, so length and orientation are kept.
    ''' </summary>
    Public Sub Move(inDx As Double, inDy As Double, inDz As Double)
        Pt1.Move(inDx, inDy, inDz)
        Pt2.Move(inDx, inDy, inDz)
    End Sub

    Public Sub AddGroup(inName As String)
        If Groups Is Nothing Then Groups = New List(Of String)
        Groups.Add(inName)
    End Sub


    ''' <summary>
    ''' Draws with a fixed 0.2 in place of any section size, so every frame looks equally thick
    ''' whatever StartXs holds.
    ''' </summary>
    Public Function GetGeometicMesh(inDS As cDisplaySettings) As cGMEntities
        Dim dia As Double = 0.2
        Dim cyl As New sCylinder(dia, Pt1.ToPoint3D, Pt2.ToPoint3D)
        Dim ents = cyl.GetGlobalMesh(inDS.MeshPrefs, 0, 0)
        ents.AssignColor(Drawing.Color.LightBlue.ToArgb)
        Return ents
    End Function

    Public Sub UpdateBounds(ByRef inB As sBounds3D)
        Pt1.UpdateBounds(inB)
        Pt2.UpdateBounds(inB)
    End Sub

    Public Property StartXs() As cFrameSection
        Get
            Return mStartXs
        End Get
        Set(ByVal Value As cFrameSection)
            mStartXs = Value
        End Set
    End Property
    Public Property EndXs() As cFrameSection
        Get
            Return mEndXs
        End Get
        Set(ByVal Value As cFrameSection)
            mEndXs = Value
        End Set
    End Property

    Public Property X1() As Double
        Get
            Return Pt1.X
        End Get
        Set(ByVal Value As Double)
            Pt1.X = Value
        End Set
    End Property

    Public Property Y1() As Double
        Get
            Return Pt1.Y
        End Get
        Set(ByVal Value As Double)
            Pt1.Y = Value
        End Set
    End Property

    Public Property Z1() As Double
        Get
            Return Pt1.Z
        End Get
        Set(ByVal Value As Double)
            Pt1.Z = Value
        End Set
    End Property

    Public Property X2() As Double
        Get
            Return Pt2.X
        End Get
        Set(ByVal Value As Double)
            Pt2.X = Value
        End Set
    End Property

    Public Property Y2() As Double
        Get
            Return Pt2.Y

        End Get
        Set(ByVal Value As Double)
            Pt2.Y = Value
        End Set
    End Property

    Public Property Z2() As Double
        Get
            Return Pt2.Z
        End Get
        Set(ByVal Value As Double)
            Pt2.Z = Value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return mName
        End Get
        Set(ByVal Value As String)
            mName = Value
        End Set
    End Property

    Public Property FrameProp() As cSAPFrameProp
        Get
            Return mProp
        End Get
        Set(ByVal Value As cSAPFrameProp)
            mProp = Value
        End Set
    End Property

    Public Property MaterialID() As String
        Get
            Return mMaterialID
        End Get
        Set(ByVal Value As String)
            mMaterialID = Value
        End Set
    End Property

    Public Property KSpring() As Double
        Get
            Return mKspring
        End Get
        Set(ByVal Value As Double)
            mKspring = Value
        End Set
    End Property

    Public Property ShearSpring() As Double
        Get
            Return mShearSpring
        End Get
        Set(ByVal Value As Double)
            mShearSpring = Value
        End Set
    End Property
End Class

Public Class cSAPFrames
    Inherits List(Of cSAPFrame)

    Public Sub UpdateFrameProps(inMod As cSapModel)
    End Sub

    ''' <summary>
    ''' Walks the list by index and transforms each frame's points in place.
    ''' </summary>
    Public Sub Transform(inMat As sMatrix)
        For i As Integer = 0 To Count - 1
            Item(i).Transform(inMat)
        Next
    End Sub

    ''' <summary>
    ''' Adds the offset to each frame in turn; a point shared by two frames ends up moved twice.
    ''' </summary>
    Public Sub Move(inDx As Double, inDy As Double, inDz As Double)
        For i As Integer = 0 To Count - 1
            Item(i).Move(inDx, inDy, inDz)
        Next
    End Sub
End Class

Public Class cSAPCables
    Inherits List(Of cSAPCable)

    Public Sub UpdateCableProps(inMod As cSapModel)
    End Sub

    ''' <summary>
    ''' Same per-item walk as cSAPFrames.Transform, applied to cables.
    ''' </summary>
    Public Sub Transform(inMat As sMatrix)
        For i As Integer = 0 To Count - 1
            Item(i).Transform(inMat)
        Next
    End Sub

    Public Sub Move(inDx As Double, inDy As Double, inDz As Double)
        For i As Integer = 0 To Count - 1
            Item(i).Move(inDx, inDy, inDz)
        Next
    End Sub
End Class

Public Class cSAPCableProp
    Public Name As String
    Public MatProp As cSAPMaterial
    Public MatUsage As eStandardMatUsage
    Public T3 As Double

    ''' <summary>
    ''' New cable properties default to the cable material usage; frame properties get no such
    ''' default.
    ''' </summary>
    Public Sub New()
        MatUsage = eStandardMatUsage.Cables
    End Sub
End Class

''' <summary>
''' Plain record of a frame property; its arrays are left Nothing and must be sized by the code that
''' fills them.
''' </summary>
Public Class cSAPFrameProp
    Public SectionType As eFrameSectionTypes
    Public Name As String
    Public MatUsage As eStandardMatUsage
    Public MatProp As cSAPMaterial
    Public T3 As Double
    Public T2 As Double
    Public WallT As Double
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
