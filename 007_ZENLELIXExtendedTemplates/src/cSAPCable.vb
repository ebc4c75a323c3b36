' Models straight two-ended structural members (frames) and cables, plus a simple list wrapper for
' each kind. Each member holds references to two cSAPPoint ends along with name, material and
' group data. Frames also carry a start and end section, while cables carry a diameter. Move,
' Transform and UpdateBounds pass straight through to the two end points, and GetGeometicMesh
' builds a light blue cylinder between them for display. The ends are held by reference, so a
' point shared by several members changes for all of them when any one member is moved or
' transformed.
Imports System.Collections.Generic
Imports ZENLELIX.NAUtil.Gr3D
<ComClass()>
Public Class cSAPFrame
    Private mName As String
    Private mXSname As String
    Private mMaterialID As String
    Private mKspring As Double
    ''' <summary>
    ''' Section at Pt1's end, while mEndXs is the section at Pt2's end. Both hold the same object
    ''' when the three-argument constructor is used.
    ''' </summary>
    Private mStartXs As cSAPFrameSection
    Private mEndXs As cSAPFrameSection
    Public Pt1 As cSAPPoint
    Public Pt2 As cSAPPoint
    Public Groups As List(Of String)

    ''' <summary>
    ''' Leaves Pt1 and Pt2 as Nothing. They must be assigned before the coordinate properties, Move,
    ''' Transform, UpdateBounds or GetGeometicMesh are used, or a NullReferenceException follows.
    ''' </summary>
    Sub New()

    End Sub
    ''' <summary>
    ''' Builds a prismatic member by using the single section for both ends.
    ''' </summary>
    Sub New(inPt1 As cSAPPoint, inPt2 As cSAPPoint, inStartXs As cSAPFrameSection)
        Pt1 = inPt1
        Pt2 = inPt2
        mStartXs = inStartXs
        mEndXs = inStartXs
    End Sub
    Sub New(inPt1 As cSAPPoint, inPt2 As cSAPPoint, inStartXs As cSAPFrameSection, inEndXs As cSAPFrameSection)
        Pt1 = inPt1
        Pt2 = inPt2
        mStartXs = inStartXs
        mEndXs = inEndXs
    End Sub
    ''' <summary>
    ''' Compares the start and end sections through the start section's IComparer implementation and
    ''' reports any nonzero result as non-prismatic.
    ''' </summary>
    Public Function IsNonPrismatic() As Boolean
        If StartXs.Compare(Me, EndXs) = 0 Then
            IsNonPrismatic = False
        Else
            IsNonPrismatic = True
        End If
    End Function

    ''' <summary>
    ''' Applies the matrix to each end point in place; see cSAPPoint.Transform for how W and the
    ''' translation terms are used.
    ''' </summary>
    Public Sub Transform(inMat As sMatrix)
        Pt1.Transform(inMat)
        Pt2.Transform(inMat)
    End Sub
    Public Sub Move(inDx As Double, inDy As Double, inDz As Double)
        Pt1.Move(inDx, inDy, inDz)
        Pt2.Move(inDx, inDy, inDz)
    End Sub
    Public Function GetGeometicMesh(inDS As cDisplaySettings) As cGMEntities
        ' The display radius is fixed at 0.2 whatever sections are assigned, unlike cables, which
        ' size their cylinder from the diameter.
        Dim tRadius As Double = 0.2
        Dim tCyl As New sCylinder(tRadius, Pt1.ToPoint3D, Pt2.ToPoint3D)
        GetGeometicMesh = tCyl.GetGlobalMesh(inDS.MeshPrefs, 0, 0)
        GetGeometicMesh.AssignColor(Color.LightBlue.ToArgb)
    End Function
    ''' <summary>
    ''' Passed ByRef so the widened bounds reach the caller. Each end point can only extend the box,
    ''' never shrink it.
    ''' </summary>
    Public Sub UpdateBounds(ByRef inB As sBounds3D)
        Pt1.UpdateBounds(inB)
        Pt2.UpdateBounds(inB)
    End Sub
    Public Property StartXs() As cSAPFrameSection
        Get
            StartXs = mStartXs
        End Get
        Set(Value As cSAPFrameSection)
            mStartXs = Value
        End Set
    End Property

    Public Property EndXs() As cSAPFrameSection
        Get
            EndXs = mEndXs
        End Get
        Set(Value As cSAPFrameSection)
            mEndXs = Value
        End Set
    End Property
    ''' <summary>
    ''' X1 to Z1 and X2 to Z2 read and write straight through to the end point objects, so a point
    ''' shared with another member changes there too.
    ''' </summary>
    Public Property X1() As Double
        Get
            X1 = Pt1.X
        End Get
        Set(Value As Double)
            Pt1.X = Value
        End Set
    End Property

    Public Property Y1() As Double
        Get
            Y1 = Pt1.Y
        End Get
        Set(Value As Double)
            Pt1.Y = Value
        End Set
    End Property

    Public Property Z1() As Double
        Get
            Z1 = Pt1.Z
        End Get
        Set(Value As Double)
            Pt1.Z = Value
        End Set
    End Property

    Public Property X2() As Double
        Get
            X2 = Pt2.X
        End Get
        Set(Value As Double)
            Pt2.X = Value
        End Set
    End Property

    Public Property Y2() As Double
        Get
            Y2 = Pt2.Y
        End Get
        Set(Value As Double)
            Pt2.Y = Value
        End Set
    End Property

    Public Property Z2() As Double
        Get
            Z2 = Pt2.Z
        End Get
        Set(Value As Double)
            Pt2.Z = Value
        End Set
    End Property

    Public Property Name() As String
        Get
            Name = mName
        End Get
        Set(Value As String)
            mName = Value
        End Set
    End Property


    Public Property XSname() As String
        Get
            XSname = mXSname
        End Get
        Set(Value As String)
            mXSname = Value
        End Set
    End Property

    Public Property MaterialID() As String
        Get
            MaterialID = mMaterialID
        End Get
        Set(Value As String)
            mMaterialID = Value
        End Set
    End Property
    Public Property KSpring() As Double
        Get
            KSpring = mKspring
        End Get
        Set(Value As Double)
            mKspring = Value
        End Set
    End Property

End Class
<ComClass()>
Public Class cSAPFrames

    ''' <summary>
    ''' Zero-based: Item throws ArgumentOutOfRangeException for any index outside 0 to Count - 1.
    ''' Add accepts duplicates and Nothing.
    ''' </summary>
    Private mList As New List(Of cSAPFrame)

    Public Sub Add(inObj As cSAPFrame)
        mList.Add(inObj)
    End Sub
    Public Function Count() As Integer
        Count = mList.Count
    End Function
    Public ReadOnly Property Item(Index As Integer) As cSAPFrame
        Get
            Item = mList(Index)
        End Get
    End Property
End Class
Public Class cSAPCable
    Private mMaterialID As String
    Private mName As String
    Private mDiameter As Double
    Private mXSName As String
    Public Pt1 As cSAPPoint
    Public Pt2 As cSAPPoint
    Public Groups As List(Of String)
    Sub New()

    End Sub
    ''' <summary>
    ''' Sets the diameter through the Diameter property. The cylinder drawn later uses half of this
    ''' value as its radius.
    ''' </summary>
    Sub New(inPt1 As cSAPPoint, inPt2 As cSAPPoint, ByVal inDia As Double)
        Pt1 = inPt1
        Pt2 = inPt2
        Me.Diameter = inDia
    End Sub
    Public Sub Transform(inMat As sMatrix)
        Pt1.Transform(inMat)
        Pt2.Transform(inMat)
    End Sub
    Public Sub Move(inDx As Double, inDy As Double, inDz As Double)
        Pt1.Move(inDx, inDy, inDz)
        Pt2.Move(inDx, inDy, inDz)
    End Sub
    Public Function GetGeometicMesh(inDS As cDisplaySettings) As cGMEntities
        ' Radius is half the diameter, e.g. a diameter of 0.05 gives a cylinder of radius 0.025
        ' from Pt1 to Pt2.
        Dim tCyl As New sCylinder(Me.Diameter / 2, Pt1.ToPoint3D, Pt2.ToPoint3D)
        GetGeometicMesh = tCyl.GetGlobalMesh(inDS.MeshPrefs, 0, 0)
        GetGeometicMesh.AssignColor(Color.LightBlue.ToArgb)
    End Function
    Public Sub UpdateBounds(ByRef inB As sBounds3D)
        Pt1.UpdateBounds(inB)
        Pt2.UpdateBounds(inB)
    End Sub
    Public Property X1() As Double
        Get
            X1 = Pt1.X
        End Get
        Set(Value As Double)
            Pt1.X = Value
        End Set
    End Property

    Public Property Y1() As Double
        Get
            Y1 = Pt1.Y
        End Get
        Set(Value As Double)
            Pt1.Y = Value
        End Set
    End Property

    Public Property Z1() As Double
        Get
            Z1 = Pt1.Z
        End Get
        Set(Value As Double)
            Pt1.Z = Value
        End Set
    End Property

    Public Property X2() As Double
        Get
            X2 = Pt2.X
        End Get
        Set(Value As Double)
            Pt2.X = Value
        End Set
    End Property

    Public Property Y2() As Double
        Get
            Y2 = Pt2.Y
        End Get
        Set(Value As Double)
            Pt2.Y = Value
        End Set
    End Property

    Public Property Z2() As Double
        Get
            Z2 = Pt2.Z
        End Get
        Set(Value As Double)
            Pt2.Z = Value
        End Set
    End Property

    Public Property Name() As String
        Get
            Name = mName
        End Get
        Set(Value As String)
            mName = Value
        End Set
    End Property

    Public Property XSname() As String
        Get
            XSname = mXSName
        End Get
        Set(Value As String)
            mXSName = Value
        End Set
    End Property

    Public Property MaterialID() As String
        Get
            MaterialID = mMaterialID
        End Get
        Set(Value As String)
            mMaterialID = Value
        End Set
    End Property

    Public Property Diameter() As Double
        Get
            Diameter = mDiameter
        End Get
        Set(Value As Double)
            mDiameter = Value
        End Set
    End Property

End Class
<ComClass()>
Public Class cSAPCables

    ''' <summary>
    ''' Same zero-based list wrapper as cSAPFrames, holding cables instead.
    ''' </summary>
    Private mList As New List(Of cSAPCable)

    Public Sub Add(inObj As cSAPCable)
        mList.Add(inObj)
    End Sub
    Public Function Count() As Integer
        Count = mList.Count
    End Function
    Public ReadOnly Property Item(Index As Integer) As cSAPCable
        Get
            Item = mList(Index)
        End Get
    End Property

End Class
