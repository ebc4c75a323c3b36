' cSAPShell describes an area element: an ordered point list, thickness values, a material ID, a
' section name, groups and an area spring. It moves or transforms its points in place and widens a
' caller's bounds. It builds a fan of triangles for display. It exports coordinates and
' thicknesses as arrays whose data starts at index 1. cSAPShells and cSAPSolids are COM-visible
' lists, and cSAPSolid is a plain holder of public fields.
Imports System.Runtime.InteropServices

Public Class cSAPShell

    Private mName As String
    Private mXSName As String
    Private mPoints As cSAPPoints
    Private mThickness() As Double
    Private mMaterialID As String
    Private mGroups() As String
    Private mSpring As cSAPAreaSpring

    ''' <summary>
    ''' Leaves every field Nothing. Point-based members throw NullReferenceException until Points is
    ''' set.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' The thickness array is kept by reference, so later changes the caller makes to it show
    ''' through. Only this constructor creates a Spring.
    ''' </summary>
    Sub New(inPoints As cSAPPoints, inThickness() As Double, inMaterialID As String, inXSName As String)
        mPoints = inPoints
        mThickness = inThickness
        mMaterialID = inMaterialID
        mXSName = inXSName
        mSpring = New cSAPAreaSpring
    End Sub

    Function NumberPoints() As Integer
        Return Points.Count()
    End Function


    ''' <summary>
    ''' Each point applies the matrix to itself, so the shell's own points change and no copy is
    ''' made.
    ''' </summary>
    Sub Transform(ByVal inMat As NAUtil.Gr3D.sMatrix)
        Dim Lct As Integer
        For Lct = 0 To Points.Count() - 1
            Points(Lct).Transform(inMat)
        Next
    End Sub

    Sub Move(ByVal inDx As Double, ByVal inDy As Double, ByVal inDz As Double)
        Dim Lct As Integer
        For Lct = 0 To Points.Count() - 1
            Points(Lct).Move(inDx, inDy, inDz)
        Next
    End Sub

    ''' <summary>
    ''' Also overwrites MeshPrefs.ParentType on the caller's display settings. With n points the fan
    ''' yields n-2 triangles that all share point 0. For example, 4 points give (0,1,2) and (0,2,3).
    ''' Fewer than 3 points give an empty entity list.
    ''' </summary>
    Function GetGeometicMesh(ByVal inDS As NAUtil.Gr3D.cDisplaySettings) As NAUtil.Gr3D.cGMEntities

        inDS.MeshPrefs.ParentType = "Pylon"

        Dim OutEnt As NAUtil.Gr3D.cGMEntities
        Dim Lct As Integer
        Dim tTri As NAUtil.Gr3D.cGMTriangle
        Dim tN As NAUtil.Gr3D.sVector3

        OutEnt = New NAUtil.Gr3D.cGMEntities

        For Lct = 1 To Points.Count() - 2
            ''To counter create Center Triangle
            tTri = New NAUtil.Gr3D.cGMTriangle(Points(0).ToPoint3D(), Points(Lct).ToPoint3D(), Points(Lct + 1).ToPoint3D())

            ' One counter-clockwise normal is computed per triangle and copied to all three
            ' vertices, so each triangle is shaded flat.
            tN = tTri.ComputeNormalCCW()
            tTri.N1 = New NAUtil.Gr3D.sPoint3D(tN.X, tN.Y, tN.Z)
            tTri.N2 = New NAUtil.Gr3D.sPoint3D(tN.X, tN.Y, tN.Z)
            tTri.N3 = New NAUtil.Gr3D.sPoint3D(tN.X, tN.Y, tN.Z)
            OutEnt.Add(tTri)

        Next
        ' Every triangle is coloured red, whatever colours the points carry.
        OutEnt.AssignColor(Color.Red.ToArgb)
        Return OutEnt

    End Function
    ''' <summary>
    ''' The ByRef bounds structure is widened point by point, so it accumulates across calls for
    ''' several shells.
    ''' </summary>
    Sub UpdateBounds(ByRef inB As NAUtil.Gr3D.sBounds3D)
        Dim Lct As Integer
        For Lct = 0 To Points.Count() - 1
            Points(Lct).UpdateBounds(inB)
        Next
    End Sub

    Public Property Name As String
        Get
            Return mName
        End Get
        Set(value As String)
            mName = value
        End Set
    End Property

    Public Property XSName As String
        Get
            Return mXSName
        End Get
        Set(value As String)
            mXSName = value
        End Set
    End Property

    Public Property Points As cSAPPoints
        Get
            Return mPoints
        End Get
        Set(value As cSAPPoints)
            mPoints = value
        End Set
    End Property

    Public Property Thickness As Double()
        Get
            Return mThickness
        End Get
        Set(value As Double())
            mThickness = value
        End Set
    End Property

    Public Property MaterialID As String
        Get
            Return mMaterialID
        End Get
        Set(value As String)
            mMaterialID = value
        End Set
    End Property

    Public Property Groups As String()
        Get
            Return mGroups
        End Get
        Set(value As String())
            mGroups = value
        End Set
    End Property

    Public Property Spring As cSAPAreaSpring
        Get
            Return mSpring
        End Get
        Set(value As cSAPAreaSpring)
            mSpring = value
        End Set
    End Property

    Public Function PointCount() As Integer

        Return Points.Count()
    End Function

    Public Function GetXCords() As Double()
        Dim XArr() As Double

        ' ReDim to Count gives Count+1 elements. The loop fills indexes 1 to Count, and element 0
        ' stays 0. For example, 3 points give {0, x0, x1, x2}.
        ReDim XArr(Points.Count())

        For Lct = 0 To Points.Count() - 1
            XArr(Lct + 1) = Points(Lct).X
        Next
        Return XArr
    End Function

    Public Function GetYCords() As Double()
        Dim YArr() As Double

        ReDim YArr(Points.Count())

        For Lct = 0 To Points.Count() - 1
            YArr(Lct + 1) = Points(Lct).Y
        Next
        Return YArr
    End Function

    Public Function GetZCords() As Double()
        Dim ZArr() As Double

        ReDim ZArr(Points.Count())

        For Lct = 0 To Points.Count() - 1
            ZArr(Lct + 1) = Points(Lct).Z
        Next

        Return ZArr
    End Function

    Public Function GetThickness() As Double()

        Dim ThickArr() As Double

        ' Same one-based layout as the coordinate arrays: 2 thickness values give {0, t0, t1}.
        ReDim ThickArr(Thickness.Count())

        For Lct = 0 To Thickness.Count() - 1
            ThickArr(Lct + 1) = Thickness(Lct)
        Next

        Return ThickArr

    End Function


End Class

'This is blocking the display of this class in VBA..
<ComClass()>
Public Class cSAPShells

    Sub New()

    End Sub

    Dim mList As List(Of cSAPShell) = New List(Of cSAPShell)

    Public Sub Add(inObj As cSAPShell)
        mList.Add(inObj)
    End Sub
    ''' <summary>
    ''' The loop bound is evaluated once, so adding a collection to itself doubles it rather than
    ''' looping forever. Passing Nothing throws.
    ''' </summary>
    Public Sub AddRange(inObj As cSAPShells)
        Dim Lct As Integer
        For Lct = 0 To inObj.Count() - 1
            mList.Add(inObj.Item(Lct))
        Next

    End Sub

    Public Function Count() As Integer
        Return mList.Count()
    End Function

    Default Public ReadOnly Property Item(Index As Integer) As cSAPShell
        Get
            Return mList(Index)
        End Get
    End Property

End Class


''' <summary>
''' All fields start as Nothing, and nothing here fills them.
''' </summary>
Public Class cSAPSolid

    Public Points As cSAPPoints
    Public MatPropID As String
    Public Groups As List(Of String)

    Public Sub New()
    End Sub

End Class


'This is blocking the display of this class in VBA..
<ComClass()>
Public Class cSAPSolids

    Sub New()

    End Sub

    Dim mList As List(Of cSAPSolid) = New List(Of cSAPSolid)

    Public Sub Add(inObj As cSAPSolid)
        mList.Add(inObj)
    End Sub
    Public Function Count() As Integer
        Return mList.Count()
    End Function

    Default Public ReadOnly Property Item(Index As Integer) As cSAPSolid
        Get
            Return mList(Index)
        End Get
    End Property

End Class
