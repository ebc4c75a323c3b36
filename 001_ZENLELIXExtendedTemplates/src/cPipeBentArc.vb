Imports ZENLELIX.NAUtil.Gr3D

''' <summary>
''' A pipe of diameter D and wall t bent in an arc of radius R through the angle A (degrees) about
''' the Z axis, starting at (R, 0, 0). The grid edits the component's own properties.
''' </summary>
<cClassID("0b6f7d1e-3c9a-4f21-8a47-5e2d9c61b3a4")>
Public Class cPipeBentArc
    Inherits cTemplateComponent

    ''' <summary>
    ''' Lengths are in model units and the angle is in degrees. The setters below keep 0 &lt;
    ''' thickness &lt; diameter/2 &lt; bend radius.
    ''' </summary>
    Private m_Diameter As Double
    Private m_Thickness As Double
    Private m_BendRadius As Double
    Private m_Angle As Double

    Public Sub New()
        Me.New(True)
    End Sub

    Public Sub New(ByVal DoInitialize As Boolean)
        MyBase.New(False)
        If DoInitialize Then Initialize()
    End Sub

    Public Sub New(ByVal value As cPipeBentArc)
        MyBase.New(False)
        InitializeMeFrom(value)
    End Sub

    Protected Overrides Sub InitializeMeFrom(ByVal inValue As cModelBase)
        MyBase.InitializeMeFrom(inValue)
        Dim tValue = TryCast(inValue, cPipeBentArc)
        If tValue IsNot Nothing Then
            m_Diameter = tValue.m_Diameter
            m_Thickness = tValue.m_Thickness
            m_BendRadius = tValue.m_BendRadius
            m_Angle = tValue.m_Angle
        Else
            ' These defaults apply when the source is not a cPipeBentArc. With an ApproxLFactor of
            ' 1, D = 12, t = 0.4, R = 36 and the long mesh size is R/10 = 3.6.
            Name = eComponentPipes.PipeBentArc.ToString()
            m_Image = eComponentPipes.PipeBentArc.ToString()
            m_Category = eComponentCategories.Pipes
            m_Diameter = 12.0 * xApp.ApproxLFactor
            m_Thickness = 0.4 * xApp.ApproxLFactor
            m_BendRadius = 36.0 * xApp.ApproxLFactor
            m_Angle = 90.0
            m_MeshSizeLong = m_BendRadius * 0.1
        End If
    End Sub

    Public Overrides Function Clone() As cModelBase
        Return New cPipeBentArc(Me)
    End Function

    Public Property Diameter As Double
        Get
            Return m_Diameter
        End Get
        Set(ByVal value As Double)
            ' A rejected value is dropped without any error, so the order of edits matters. With t
            ' = 0.4 and R = 36, setting D = 80 is ignored because 80 ≥ 72, so R must be raised
            ' first.
            If value > 2.0 * m_Thickness AndAlso value < 2.0 * m_BendRadius Then m_Diameter = value
        End Set
    End Property

    Public Property Thickness As Double
        Get
            Return m_Thickness
        End Get
        Set(ByVal value As Double)
            If value > 0 AndAlso value < m_Diameter / 2 Then m_Thickness = value
        End Set
    End Property

    Public Property BendRadius As Double
        Get
            Return m_BendRadius
        End Get
        Set(ByVal value As Double)
            If value > m_Diameter / 2 Then m_BendRadius = value
        End Set
    End Property

    Public Property Angle As Double
        Get
            Return m_Angle
        End Get
        Set(ByVal value As Double)
            ' Only sweeps above 0 and up to 180 degrees are accepted.
            If value > 0 AndAlso value <= 180 Then m_Angle = value
        End Set
    End Property

    ''' <summary>
    ''' The component has no sub-property objects: the getter returns a new empty list each time and
    ''' the setter discards what it is given.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Overrides Property SubPropertyObjects As List(Of cSubProperyObject)
        Get
            Return New List(Of cSubProperyObject)
        End Get
        Set(ByVal value As List(Of cSubProperyObject))
        End Set
    End Property

    ''' <summary>
    ''' Meshes the pipe from the current property values, then rebuilds its two end planes to match.
    ''' </summary>
    Protected Overrides Function GetLocalMesh() As cGMEntities
        Dim NumCirc As Integer = xMeshing.GetAngularMeshNumber(m_Diameter, m_NumMeshRadial)
        ' The arc length R·A/conPI180 sets the count along the bend, since dividing degrees by
        ' conPI180 gives radians. For R = 36 and A = 90 that is about 56.5, which with a long mesh
        ' size of 3.6 gives roughly 16 divisions.
        Dim NumArc As Integer = xMeshing.GetLinearMeshNumber(m_BendRadius * m_Angle / xMeshing.conPI180, m_MeshSizeLong, 1, 100000)
        ' The sweep starts at angle 0 and ends at m_Angle, which puts the first end at (R, 0, 0).
        Dim mesh = xMeshing.MeshCircularPipeInArc(m_Diameter / 2.0, NumCirc, m_BendRadius, 0.0, m_Angle, NumArc, m_Thickness)

        ' Clearing first keeps each remesh from adding a second pair of end planes.
        m_EndPlanes.Clear()
        Dim a As Double = m_Angle / xMeshing.conPI180
        ' There is one plane at each end of the arc. At t = 0 the centre is (R, 0, 0), and for a
        ' 90° bend the other centre is (0, R, 0).
        For Each t In New Double() {0.0, a}
            Dim c As New sPoint3D(m_BendRadius * Math.Cos(t), m_BendRadius * Math.Sin(t), 0.0)
            Dim ep As New cComponentEndPlane With {.Center = c}
            ' The end plane holds the radial direction and Z, normal to the pipe's axis there.
            ep.Plane = New sPlane(c, New sPoint3D(c.X + Math.Cos(t), c.Y + Math.Sin(t), 0.0), New sPoint3D(c.X, c.Y, 1.0))
            m_EndPlanes.Add(ep)
        Next
        Return mesh
    End Function
End Class
