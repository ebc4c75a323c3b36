Imports ZENLELIX.NAUtil.Gr3D

''' <summary>
''' Base of the piping, plate and connection components of the piping template. A component meshes
''' itself in local coordinates (GetLocalMesh) and records its end planes there; its geometric mesh
''' is that mesh turned by the component's angles about X, Y and Z (degrees) and moved to its origin.
''' The end meshes are the end planes placed the same way, each holding the mesh points that lie on
''' it, which is how the template model ties neighbouring components together.
''' </summary>
<cClassID("7d5f3a52-26a4-4c1e-9a55-8f0b1f3e6c21")>
Public Class cTemplateComponent
    Inherits cBridgeComponent

    ''' <summary>
    ''' Version number written by WriteSelf and checked by ReadSelf. A stream whose version is zero,
    ''' negative or greater than this value is rejected, so any change to the stored fields has to
    ''' raise it and still read the older versions.
    ''' </summary>
    Const s_ClassVersion As Integer = 1

    Protected m_Image As String
    Protected m_Category As eComponentCategories
    Protected m_MeshSizeLong As Double
    Protected m_MaxMeshSizeAve As Double
    Protected m_NumMeshRadial As Integer
    Protected m_HaveEndThickining As Boolean
    Protected m_EndThickness As Double
    Protected m_ThickenedLength As Double
    Protected m_CloseEnds As Boolean
    Protected m_CloseHole As Boolean
    ''' <summary>The end planes in local coordinates, set by GetLocalMesh.</summary>
    Protected m_EndPlanes As New List(Of cComponentEndPlane)
    ''' <summary>
    ''' Cached global mesh. GetGeometricMesh builds it on first request and UpdateGeometricMesh
    ''' replaces it. InitializeMeFrom and ReadSelf set it to Nothing so that the next request meshes
    ''' again from the new values.
    ''' </summary>
    Private m_GeometricMesh As cGMEntities

    Public Sub New()
        Me.New(True)
    End Sub

    ''' <summary>
    ''' With DoInitialize False, the copy constructor and derived constructors can skip Initialize.
    ''' The base is always built with False, so only the most derived constructor decides whether
    ''' Initialize runs.
    ''' </summary>
    Public Sub New(ByVal DoInitialize As Boolean)
        MyBase.New(False)
        If DoInitialize Then Initialize()
    End Sub

    Public Sub New(ByVal value As cTemplateComponent)
        MyBase.New(False)
        InitializeMeFrom(value)
    End Sub

    ''' <summary>
    ''' When inValue is a cTemplateComponent, every field declared here is copied. Any other source
    ''' gets the default mesh settings instead. The end planes are not copied: GetLocalMesh refills
    ''' them when the copy is meshed.
    ''' </summary>
    Protected Overrides Sub InitializeMeFrom(ByVal inValue As cModelBase)
        MyBase.InitializeMeFrom(inValue)
        Dim tValue As cTemplateComponent = TryCast(inValue, cTemplateComponent)
        If tValue IsNot Nothing Then
            m_Image = tValue.m_Image
            m_Category = tValue.m_Category
            m_MeshSizeLong = tValue.m_MeshSizeLong
            m_MaxMeshSizeAve = tValue.m_MaxMeshSizeAve
            m_NumMeshRadial = tValue.m_NumMeshRadial
            m_HaveEndThickining = tValue.m_HaveEndThickining
            m_EndThickness = tValue.m_EndThickness
            m_ThickenedLength = tValue.m_ThickenedLength
            m_CloseEnds = tValue.m_CloseEnds
            m_CloseHole = tValue.m_CloseHole
        Else
            ' Defaults are 16 radial divisions and 2.4 for both mesh sizes, scaled by
            ' xApp.ApproxLFactor. With a factor of 2, for example, both sizes become 4.8.
            m_NumMeshRadial = 16
            m_MeshSizeLong = 2.4 * xApp.ApproxLFactor
            m_MaxMeshSizeAve = 2.4 * xApp.ApproxLFactor
        End If
        ' The copy never shares the source's cached mesh. It meshes itself on its first request.
        m_GeometricMesh = Nothing
    End Sub

    Public Overrides Function Clone() As cModelBase
        Return New cTemplateComponent(Me)
    End Function

#Region "Properties"
    <System.ComponentModel.Browsable(False)> Public ReadOnly Property Category As eComponentCategories
        Get
            Return m_Category
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> Public ReadOnly Property Image As String
        Get
            Return m_Image
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> Public Overridable Property NumMeshRadial As Integer
        Get
            Return m_NumMeshRadial
        End Get
        Set(ByVal value As Integer)
            ' This setter takes any value, unlike the two size setters below.
            m_NumMeshRadial = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> Public Overridable Property MeshSizeLong As Double
        Get
            Return m_MeshSizeLong
        End Get
        Set(ByVal value As Double)
            ' A zero or negative size is ignored and the previous value stays. None of these
            ' setters clears the cached mesh, so UpdateGeometricMesh must be called after a
            ' change; fObjectEditor does this on OK.
            If value > 0 Then m_MeshSizeLong = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> Public Overridable Property MaxMeshSizeAve As Double
        Get
            Return m_MaxMeshSizeAve
        End Get
        Set(ByVal value As Double)
            If value > 0 Then m_MaxMeshSizeAve = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> Public Overridable Property HaveEndThickining As Boolean
        Get
            Return m_HaveEndThickining
        End Get
        Set(ByVal value As Boolean)
            m_HaveEndThickining = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> Public Overridable Property EndThickness As Double
        Get
            Return m_EndThickness
        End Get
        Set(ByVal value As Double)
            m_EndThickness = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> Public Overridable Property ThickenedLength As Double
        Get
            Return m_ThickenedLength
        End Get
        Set(ByVal value As Double)
            m_ThickenedLength = value
        End Set
    End Property

    ''' <summary>The component's name, as the component list shows it.</summary>
    Public Overrides Function ToString() As String
        Return Name
    End Function
#End Region

#Region "Save/Read"
    Protected Overrides Sub ReadSelf(ByVal stream As IStreamRead)
        If stream Is Nothing Then Throw New cException(cError.mcEBADARGUMENTS)
        stream.ReadStart()
        Dim ClassVersion As Integer
        stream.Read("s_ClassVersion", ClassVersion)
        ' Only versions 1 to s_ClassVersion are accepted. The fields are then read under the same
        ' names, and in the same order, that WriteSelf writes them.
        If ClassVersion <= 0 OrElse ClassVersion > s_ClassVersion Then Throw New cException(cError.mcEINVALIDARGUMENTS)
        Dim nameText As String = Nothing
        stream.Read("Name", nameText)
        Name = nameText
        ' The origin and the three angles are not declared in this class; they are inherited, and
        ' they are stored with this component's own fields.
        stream.Read("X0", m_X0) : stream.Read("Y0", m_Y0) : stream.Read("Z0", m_Z0)
        stream.Read("AngX", m_AngX) : stream.Read("AngY", m_AngY) : stream.Read("AngZ", m_AngZ)
        stream.Read("Image", m_Image)
        Dim categoryValue As Integer
        stream.Read("Category", categoryValue)
        ' The category is stored as its integer value. CType does not check that the integer is a
        ' defined member of eComponentCategories.
        m_Category = CType(categoryValue, eComponentCategories)
        stream.Read("MeshSizeLong", m_MeshSizeLong)
        stream.Read("MaxMeshSizeAve", m_MaxMeshSizeAve)
        stream.Read("NumMeshRadial", m_NumMeshRadial)
        stream.Read("HaveEndThickining", m_HaveEndThickining)
        stream.Read("EndThickness", m_EndThickness)
        stream.Read("ThickenedLength", m_ThickenedLength)
        stream.Read("CloseEnds", m_CloseEnds)
        stream.Read("CloseHole", m_CloseHole)
        stream.ReadEnd()
        ' The cache is dropped so that the next mesh request uses the values just read.
        m_GeometricMesh = Nothing
    End Sub

    Protected Overrides Sub WriteSelf(ByVal stream As IStreamWrite)
        If stream Is Nothing Then Throw New cException(cError.mcEBADARGUMENTS)
        ' The section is tagged with cTemplateComponent's type name for derived components too,
        ' because GetType names this class and not Me.GetType.
        stream.WriteStart(GetType(cTemplateComponent).ToString())
        stream.Write("s_ClassVersion", s_ClassVersion)
        ' Name and Image are written as "" when they are Nothing, so they read back as empty
        ' strings rather than Nothing.
        stream.Write("Name", If(Name, ""))
        stream.Write("X0", m_X0) : stream.Write("Y0", m_Y0) : stream.Write("Z0", m_Z0)
        stream.Write("AngX", m_AngX) : stream.Write("AngY", m_AngY) : stream.Write("AngZ", m_AngZ)
        stream.Write("Image", If(m_Image, ""))
        stream.Write("Category", CInt(m_Category))
        stream.Write("MeshSizeLong", m_MeshSizeLong)
        stream.Write("MaxMeshSizeAve", m_MaxMeshSizeAve)
        stream.Write("NumMeshRadial", m_NumMeshRadial)
        stream.Write("HaveEndThickining", m_HaveEndThickining)
        stream.Write("EndThickness", m_EndThickness)
        stream.Write("ThickenedLength", m_ThickenedLength)
        stream.Write("CloseEnds", m_CloseEnds)
        stream.Write("CloseHole", m_CloseHole)
        stream.WriteEnd()
    End Sub
#End Region

#Region "Mesh"
    ''' <summary>The component's mesh in local coordinates; it also records the end planes.</summary>
    Protected Overridable Function GetLocalMesh() As cGMEntities
        ' The base component has an empty mesh and no end planes. Overrides mesh in local
        ' coordinates and refill m_EndPlanes, and EndMeshes reads that list straight after the
        ' call.
        m_EndPlanes.Clear()
        Return New cGMEntities
    End Function

    ''' <summary>Turns local geometry by the component's angles (X, then Y, then Z) and moves it to the origin point.</summary>
    Private Sub Place(ByVal inMesh As cGMEntities)
        ' Rotations about different axes do not commute, so the X, Y, Z order must stay as it is.
        ' Zero angles are skipped, and the mesh is changed in place.
        If m_AngX <> 0 Then inMesh.Rotate(eAxisDirections.X, m_AngX)
        If m_AngY <> 0 Then inMesh.Rotate(eAxisDirections.Y, m_AngY)
        If m_AngZ <> 0 Then inMesh.Rotate(eAxisDirections.Z, m_AngZ)
        ' The move comes after the rotations, so the turns are about the local origin, and that
        ' origin ends at (X0, Y0, Z0).
        inMesh.Move(m_X0, m_Y0, m_Z0)
    End Sub

    ''' <summary>
    ''' A single point is wrapped in a zero-length line and sent through Place, so it gets exactly
    ''' the transformation the mesh gets. The placed point is then read back from the line's Pt1.
    ''' </summary>
    Private Function Placed(ByVal inPt As sPoint3D) As sPoint3D
        Dim m As New cGMEntities
        Dim l As New cGMLine(inPt, inPt, "")
        m.Add(l)
        Place(m)
        Return l.Pt1
    End Function

    ''' <summary>Meshes the component again (after a change of its values or placement).</summary>
    Public Sub UpdateGeometricMesh()
        ' GetLocalMesh refills m_EndPlanes as a side effect. A Nothing result becomes an empty
        ' mesh, so Place and the callers always receive an entity set.
        Dim mesh As cGMEntities = GetLocalMesh()
        If mesh Is Nothing Then mesh = New cGMEntities
        Place(mesh)
        m_GeometricMesh = mesh
    End Sub

    ''' <summary>The component's mesh in global coordinates.</summary>
    Public Function GetGeometricMesh() As cGMEntities
        ' The cache itself is returned, not a copy, so a caller that moves its entities changes
        ' what later callers see.
        If m_GeometricMesh Is Nothing Then UpdateGeometricMesh()
        Return m_GeometricMesh
    End Function

    ''' <summary>
    ''' The display settings are not used; every setting gets the same mesh.
    ''' </summary>
    Public Overrides Function GetGeometicMesh(ByVal inDispSetting As cDisplaySettings) As cGMEntities
        Return GetGeometricMesh()
    End Function

    Public Function GetModelTriangles(ByVal inDispSetting As cDisplaySettingsPiping) As cGMEntities
        Return GetTriangles("Model", inDispSetting)
    End Function

    Public Function GetModelLines(ByVal inDispSetting As cDisplaySettingsPiping) As cGMEntities
        Return GetLines("Model", inDispSetting)
    End Function

    Public Overrides Sub UpdateBounds(ByRef inB As sBounds3D)
        Dim mesh = GetGeometricMesh()
        ' The mesh is indexed from 1 to Count. Nothing entries are skipped, and inB accumulates
        ' the bounds of every entity on top of what the caller passed in.
        For i As Integer = 1 To mesh.Count
            If mesh(i) IsNot Nothing Then inB.Update(mesh(i).GetBounds())
        Next
    End Sub

    ''' <summary>
    ''' The end planes in global coordinates, each with the mesh points (polygon corners) that lie on
    ''' it within a millionth of the component's size. Both are as placed, before the template model's
    ''' transformation (which moves the cached mesh's entities), so the mesh is made again.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> Public ReadOnly Property EndMeshes As List(Of cComponentEndPlane)
        Get
            ' Every read of this property meshes again and replaces the cache.
            UpdateGeometricMesh()
            Dim mesh = GetGeometricMesh()
            ' Only polygons contribute corners. Each polygon's points are taken from index 1 up to
            ' the upper bound, so index 0 is not used.
            Dim corners As New List(Of sPoint3D)
            For i As Integer = 1 To mesh.Count
                Dim pg = TryCast(mesh(i), cGMPolygon)
                If pg IsNot Nothing Then
                    For k As Integer = 1 To pg.Points.GetUpperBound(0)
                        corners.Add(pg.Points(k))
                    Next
                End If
            Next
            ' The size is the largest extent of the corners over X, Y and Z, and never less than
            ' 1. For corners spanning 36 by 12 by 8 it is 36, giving a tolerance of 0.000036. With
            ' no corners the tolerance is 0.000001.
            Dim size As Double = 1.0
            If corners.Count > 0 Then size = Math.Max(size, Math.Max(corners.Max(Function(c) c.X) - corners.Min(Function(c) c.X), Math.Max(corners.Max(Function(c) c.Y) - corners.Min(Function(c) c.Y), corners.Max(Function(c) c.Z) - corners.Min(Function(c) c.Z))))
            Dim tol As Double = 0.000001 * size
            Dim ends As New List(Of cComponentEndPlane)
            For Each ep In m_EndPlanes
                Dim g As New cComponentEndPlane
                g.Center = Placed(ep.Center)
                ' The centre is placed, and so are two points offset from the centre by the
                ' plane's in-plane vectors (Pt2 − Pt1 and Pt3 − Pt1). Because of this the placed
                ' plane passes through the placed centre even when Pt1 is not the centre, and the
                ' move does not distort the directions.
                Dim c0 = ep.Center, a = ep.Plane.Pt1, b2 = ep.Plane.Pt2, b3 = ep.Plane.Pt3
                Dim p1 = Placed(c0)
                Dim p2 = Placed(New sPoint3D(c0.X + b2.X - a.X, c0.Y + b2.Y - a.Y, c0.Z + b2.Z - a.Z))
                Dim p3 = Placed(New sPoint3D(c0.X + b3.X - a.X, c0.Y + b3.Y - a.Y, c0.Z + b3.Z - a.Z))
                g.Plane = New sPlane(p1, p2, p3)
                ' d below is each corner's offset from the placed centre projected on n; it is the
                ' corner's distance from the plane when n has unit length.
                Dim n = mVectors3.PlaneNormal(p1, p2, p3, True)
                For Each c In corners
                    Dim d As Double = (c.X - p1.X) * n.X + (c.Y - p1.Y) * n.Y + (c.Z - p1.Z) * n.Z
                    ' A corner is kept when it lies within tol of the plane and no kept point is
                    ' within tol of it on every axis. As a result, corners shared by neighbouring
                    ' polygons appear once.
                    If Math.Abs(d) <= tol AndAlso Not g.Points.Exists(Function(q) Math.Abs(q.X - c.X) <= tol AndAlso Math.Abs(q.Y - c.Y) <= tol AndAlso Math.Abs(q.Z - c.Z) <= tol) Then g.Points.Add(c)
                Next
                ends.Add(g)
            Next
            Return ends
        End Get
    End Property
#End Region
End Class

''' <summary>An open end of a component: its centre, its plane and (placed) the mesh points on it.</summary>
Public Class cComponentEndPlane
    Public Center As sPoint3D
    Public Plane As sPlane
    ''' <summary>
    ''' EndMeshes fills this list for the placed planes it returns. The local planes made in
    ''' cTubeBentSharply.GetLocalMesh leave it empty.
    ''' </summary>
    Public Points As New List(Of sPoint3D)
End Class
