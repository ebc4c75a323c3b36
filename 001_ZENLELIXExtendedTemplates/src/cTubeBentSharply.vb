Imports ZENLELIX.NAUtil.Gr3D

''' <summary>
''' A rectangular tube (width W, height H, wall t) bent sharply: leg 1 of length L1 runs along -X to
''' the bend at the origin, leg 2 of length L2 leaves it turned by the angle A (degrees) about Z.
''' The grid edits the component's own properties.
''' </summary>
<cClassID("5c2e8b14-9f0d-4d7a-b6e3-1a4f7c9d2e85")>
Public Class cTubeBentSharply
    Inherits cTemplateComponent

    Private m_Width As Double
    Private m_Height As Double
    Private m_Thickness As Double
    Private m_Length1 As Double
    Private m_Length2 As Double
    ''' <summary>
    ''' The bend angle in degrees; the setter keeps it strictly between −180 and 180.
    ''' </summary>
    Private m_Angle As Double

    Public Sub New()
        Me.New(True)
    End Sub

    Public Sub New(ByVal DoInitialize As Boolean)
        MyBase.New(False)
        If DoInitialize Then Initialize()
    End Sub

    Public Sub New(ByVal value As cTubeBentSharply)
        MyBase.New(False)
        InitializeMeFrom(value)
    End Sub

    Protected Overrides Sub InitializeMeFrom(ByVal inValue As cModelBase)
        MyBase.InitializeMeFrom(inValue)
        Dim tValue = TryCast(inValue, cTubeBentSharply)
        If tValue IsNot Nothing Then
            m_Width = tValue.m_Width
            m_Height = tValue.m_Height
            m_Thickness = tValue.m_Thickness
            m_Length1 = tValue.m_Length1
            m_Length2 = tValue.m_Length2
            m_Angle = tValue.m_Angle
        Else
            ' Name and Image both take the enum member's name. The mesh size is a tenth of the
            ' shorter leg, so with a factor of 1 it is Min(36, 24) × 0.1 = 2.4.
            Name = eComponentTubes.TubeBentSharply.ToString()
            m_Image = eComponentTubes.TubeBentSharply.ToString()
            m_Category = eComponentCategories.Tubes
            m_Width = 12.0 * xApp.ApproxLFactor
            m_Height = 8.0 * xApp.ApproxLFactor
            m_Thickness = 0.4 * xApp.ApproxLFactor
            m_Length1 = 36.0 * xApp.ApproxLFactor
            m_Length2 = 24.0 * xApp.ApproxLFactor
            m_Angle = 45.0
            m_MeshSizeLong = Math.Min(m_Length1, m_Length2) * 0.1
        End If
    End Sub

    Public Overrides Function Clone() As cModelBase
        Return New cTubeBentSharply(Me)
    End Function

    Public Property Width As Double
        Get
            Return m_Width
        End Get
        Set(ByVal value As Double)
            ' The width must exceed twice the wall thickness. With t = 0.4, for example, only
            ' widths above 0.8 are accepted. The Thickness setter applies the reverse check, so
            ' these setters cannot make the wall thicker than half a side.
            If value > 2.0 * m_Thickness Then m_Width = value
        End Set
    End Property

    Public Property Height As Double
        Get
            Return m_Height
        End Get
        Set(ByVal value As Double)
            If value > 2.0 * m_Thickness Then m_Height = value
        End Set
    End Property

    Public Property Thickness As Double
        Get
            Return m_Thickness
        End Get
        Set(ByVal value As Double)
            ' The thickness must be positive and less than half of the smaller of width and
            ' height. With W = 12 and H = 8 that means below 4.
            If value > 0 AndAlso 2.0 * value < Math.Min(m_Width, m_Height) Then m_Thickness = value
        End Set
    End Property

    Public Property Length1 As Double
        Get
            Return m_Length1
        End Get
        Set(ByVal value As Double)
            If value > 0 Then m_Length1 = value
        End Set
    End Property

    Public Property Length2 As Double
        Get
            Return m_Length2
        End Get
        Set(ByVal value As Double)
            If value > 0 Then m_Length2 = value
        End Set
    End Property

    Public Property Angle As Double
        Get
            Return m_Angle
        End Get
        Set(ByVal value As Double)
            ' An angle of ±180 or more is ignored. At exactly ±180, leg 2 would run back along leg
            ' 1.
            If Math.Abs(value) < 180 Then m_Angle = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Overrides Property SubPropertyObjects As List(Of cSubProperyObject)
        Get
            ' An empty list means fObjectEditor adds no tab pages and shows the component itself.
            ' Values assigned to this property are discarded.
            Return New List(Of cSubProperyObject)
        End Get
        Set(ByVal value As List(Of cSubProperyObject))
        End Set
    End Property

    Protected Overrides Function GetLocalMesh() As cGMEntities
        ' All four division counts come from the one m_MeshSizeLong, with 1 and 100000 passed to
        ' GetLinearMeshNumber. Width, height and both legs are therefore divided at a similar
        ' spacing.
        Dim divW As Integer = xMeshing.GetLinearMeshNumber(m_Width, m_MeshSizeLong, 1, 100000)
        Dim divH As Integer = xMeshing.GetLinearMeshNumber(m_Height, m_MeshSizeLong, 1, 100000)
        Dim divL1 As Integer = xMeshing.GetLinearMeshNumber(m_Length1, m_MeshSizeLong, 1, 100000)
        Dim divL2 As Integer = xMeshing.GetLinearMeshNumber(m_Length2, m_MeshSizeLong, 1, 100000)
        Dim retVal As New cGMEntities

        Dim leg1 = xMeshing.MeshRectangularTube(m_Width, m_Height, m_Length1, divW, divH, divL1, m_Thickness, False)
        ' Each leg is meshed along +X from the origin. Moving leg 1 by −L1 makes it end at the
        ' bend.
        leg1.Move(-m_Length1, 0.0, 0.0)
        retVal.Add(leg1)

        Dim leg2 = xMeshing.MeshRectangularTube(m_Width, m_Height, m_Length2, divW, divH, divL2, m_Thickness, False)
        ' a is the angle handed to Math.Cos and Math.Sin, which take radians. For 45°, both give
        ' about 0.7071.
        Dim a As Double = m_Angle / xMeshing.conPI180
        ' After the rotation, leg 2 runs from the origin along (cos a, sin a, 0). For L2 = 24 and
        ' 45°, its far-end centre is about (16.97, 16.97, 0), which matches c2.
        leg2.Rotate(eAxisDirections.Z, Math.Cos(a), Math.Sin(a))
        retVal.Add(leg2)

        m_EndPlanes.Clear()
        Dim ep1 As New cComponentEndPlane With {.Center = New sPoint3D(-m_Length1, 0.0, 0.0)}
        ' End 1 lies in the plane x = −L1 and is spanned by the Y and Z directions, so its normal
        ' is along leg 1's axis.
        ep1.Plane = New sPlane(ep1.Center, New sPoint3D(-m_Length1, 1.0, 0.0), New sPoint3D(-m_Length1, 0.0, 1.0))
        m_EndPlanes.Add(ep1)
        Dim c2 As New sPoint3D(m_Length2 * Math.Cos(a), m_Length2 * Math.Sin(a), 0.0)
        Dim ep2 As New cComponentEndPlane With {.Center = c2}
        ' End 2 is spanned by (−sin a, cos a, 0) and Z, which makes its normal lie along leg 2's
        ' axis. c2.Z is 0, so the third point is c2 + (0, 0, 1).
        ep2.Plane = New sPlane(c2, New sPoint3D(c2.X - Math.Sin(a), c2.Y + Math.Cos(a), 0.0), New sPoint3D(c2.X, c2.Y, 1.0))
        m_EndPlanes.Add(ep2)
        Return retVal
    End Function
End Class
