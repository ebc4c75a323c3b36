' Stand-in for the maker's Direct3D 11 engine (ZENLELIX.ZenvoTia.DX11.Graphics): the graphics object of a 3D view,
' with its lighting settings, camera and scene. It keeps what its callers hand it and draws nothing: there is no
' Direct3D device here, so D3D.Device and D3D.DeviceContext stay Nothing.
Imports SharpDX.Direct3D11

Namespace ZENLELIX.ZenvoTia.DX11.Graphics

    ''' <summary>The Direct3D device of a view; none can be created here.</summary>
    Public Class D3D
        Public Property Device As Device
        Public Property DeviceContext As DeviceContext
        Public Property Configuration As System.Configuration
    End Class

    ''' <summary>Eye, focus and up direction of a view, and the view matrix made from them.</summary>
    Public Class Camera
        Private m_Position As Vector3
        Private m_Focus As Vector3
        Public Property UpX As Single = 0
        Public Property UpY As Single = 0
        Public Property UpZ As Single = 1
        Public ReadOnly Property ViewMatrix As Matrix = Matrix.Identity

        Public Sub SetPosition(x As Single, y As Single, z As Single)
            m_Position = New Vector3(x, y, z)
        End Sub

        Public Sub SetFocus(x As Single, y As Single, z As Single)
            m_Focus = New Vector3(x, y, z)
        End Sub

        Public Function GetPosition() As Vector3
            Return m_Position
        End Function

        Public Function GetFocus() As Vector3
            Return m_Focus
        End Function

        Public Sub Render()
            _ViewMatrix = Matrix.LookAtLH(m_Position, m_Focus, New Vector3(UpX, UpY, UpZ))
        End Sub

        ''' <summary>Turns the eye about the focus by plan and elevation angles in radians, keeping its distance.</summary>
        Public Sub Orbit(plan As Double, elevation As Double)
            Dim d As Vector3 = m_Position - m_Focus
            Dim r As Double = d.Length()
            If r = 0 Then Return
            Dim p As Double = System.CalCulateAngle2(d.X, d.Y) + plan
            Dim el As Double = Math.Asin(Math.Max(-1.0, Math.Min(1.0, d.Z / r))) + elevation
            el = Math.Max(-Math.PI / 2 + 0.001, Math.Min(Math.PI / 2 - 0.001, el))
            m_Position = m_Focus + New Vector3(CSng(r * Math.Cos(el) * Math.Cos(p)), CSng(r * Math.Cos(el) * Math.Sin(p)), CSng(r * Math.Sin(el)))
        End Sub

        ''' <summary>Shifts eye and focus together across the view, right by dx and up by dy.</summary>
        Public Sub Pan(dx As Single, dy As Single)
            Dim look As Vector3 = m_Focus - m_Position
            Dim up As New Vector3(UpX, UpY, UpZ)
            Dim right As Vector3 = Vector3.Normalize(Vector3.Cross(up, look))
            Dim trueUp As Vector3 = Vector3.Normalize(Vector3.Cross(look, right))
            Dim shift As Vector3 = right * dx + trueUp * dy
            If Single.IsNaN(shift.X) Then Return
            m_Position += shift
            m_Focus += shift
        End Sub

        ''' <summary>Moves the eye toward the focus by distance, stopping short of it.</summary>
        Public Sub MoveAlongView(distance As Single)
            Dim look As Vector3 = m_Focus - m_Position
            Dim r As Single = look.Length()
            If r = 0 Then Return
            m_Position += look * (Math.Min(distance, r * 0.99F) / r)
        End Sub
    End Class

    ''' <summary>One text label drawn in the 3D scene.</summary>
    Public Structure DXText
        Public a1 As String
        Public color As Integer
        Public asize As Double
        Public x1 As Double
        Public y1 As Double
        Public z1 As Double
        Public x2 As Double
        Public y2 As Double
        Public z2 As Double
        Public angle As Double
        Public hAlign As Integer
        Public vAlign As Integer
    End Structure

    ''' <summary>Shaded triangles: three vertices a triangle.</summary>
    Public Class Model
        Public Structure ModelFormat
            Public x As Single
            Public y As Single
            Public z As Single
            Public tu As Single
            Public tv As Single
            Public nx As Single
            Public ny As Single
            Public nz As Single
            Public clr As Color4
        End Structure
    End Class

    ''' <summary>Lines: two vertices a line.</summary>
    Public Class Lines
        Public Structure ModelFormat
            Public x As Single
            Public y As Single
            Public z As Single
            Public clr As Color4
        End Structure
    End Class

    ''' <summary>Unshaded triangles.</summary>
    Public Class UnShaddedAreas
        Public Structure ModelFormat
            Public x As Single
            Public y As Single
            Public z As Single
            Public clr As Color4
        End Structure
    End Class

    ''' <summary>Unshaded triangles with normals.</summary>
    Public Class UnShaddedNormalAreas
        Public Structure ModelFormat
            Public x As Single
            Public y As Single
            Public z As Single
            Public nx As Single
            Public ny As Single
            Public nz As Single
            Public clr As Color4
        End Structure
    End Class

    ''' <summary>One batch handed to the graphics: its kind, vertices and texture.</summary>
    Public Class SceneItem
        Public Property Kind As String
        Public Property Vertices As Array
        Public Property Texture As Bitmap
    End Class

    Public Class Graphics

        Public Sub New(dxSystem As System.System)
            _DXSystem = dxSystem
        End Sub

        Public ReadOnly Property DXSystem As System.System
        Public ReadOnly Property D3D As New D3D
        Public ReadOnly Property Camera As New Camera
        Public ReadOnly Property Scene As New List(Of SceneItem)
        Public ReadOnly Property ProjectionMatrix As Matrix = Matrix.Identity
        ''' <summary>Names of the shaders and lights set up, in order.</summary>
        Public ReadOnly Property Initialized As New List(Of String)

        Public Property DoNotShowFloor As Boolean
        Public Property BackFaceRendering As Boolean = True
        Public Property UseBackFaceColor As Integer = 0
        Public Property UseSpecularLight As Integer = 1
        Public Property UseDirectionalLight As Integer = 1
        Public Property DoEdgeShading As Integer = 0
        Public Property BackFaceColor As Vector4 = New Vector4(0.5F, 0.5F, 0.5F, 1.0F)
        Public Property AmbientFactor As Single = 0.3F
        Public Property SpecularPower As Single = 32.0F
        Public Property SpecularLightPlan As Single
        Public Property SpecularLightElevation As Single
        Public Property DirectionalLightPlan As Single
        Public Property DirectionalLightElevation As Single

        Public Property DXTextData As DXText()
        Public Property DXNumberTexts As Integer

        Public Sub ClearDXTextData()
            DXTextData = Nothing
            DXNumberTexts = 0
        End Sub

        ''' <summary>Empties the scene.</summary>
        Public Sub Clear()
            Scene.Clear()
        End Sub

        Public Function InitializeD3D(configuration As System.Configuration, windowHandle As IntPtr, Optional ByRef errors As String() = Nothing) As Boolean
            D3D.Configuration = configuration
            Return True
        End Function

        Public Sub InitializeCamera(x As Single, y As Single, z As Single, focusX As Single, focusY As Single, focusZ As Single)
            Camera.SetPosition(x, y, z)
            Camera.SetFocus(focusX, focusY, focusZ)
            Camera.Render()
        End Sub

        Friend Sub SetProjection(left As Single, bottom As Single, right As Single, top As Single, near As Single, far As Single)
            _ProjectionMatrix = Matrix.OrthoOffCenterLH(left, right, bottom, top, near, far)
        End Sub

        Private Function Add(kind As String, vertices As Array, texture As Bitmap) As Boolean
            If vertices Is Nothing Then Return False
            Scene.Add(New SceneItem With {.Kind = kind, .Vertices = vertices, .Texture = texture})
            Return True
        End Function

        Public Function InitializeLines(data As Lines.ModelFormat(), texture As Bitmap) As Boolean
            Return Add("Lines", data, texture)
        End Function

        Public Function InitializeFrameLines(data As Lines.ModelFormat(), texture As Bitmap) As Boolean
            Return Add("FrameLines", data, texture)
        End Function

        Public Function InitializeUnShaddedAreas(data As UnShaddedAreas.ModelFormat(), texture As Bitmap) As Boolean
            Return Add("UnShaddedAreas", data, texture)
        End Function

        Public Function InitializeUnShaddedNormalAreas(data As UnShaddedNormalAreas.ModelFormat(), texture As Bitmap, name As String) As Boolean
            Return Add("UnShaddedNormalAreas", data, texture)
        End Function

        Public Function InitializeFloorModel(data As Model.ModelFormat(), texture As Bitmap) As Boolean
            Return Add("Floor", data, texture)
        End Function

        Public Function InitializeOneModel(data As Model.ModelFormat(), useTexture As Boolean, texture As Bitmap) As Boolean
            Return Add("Model", data, texture)
        End Function

        Private Function Note(name As String) As Boolean
            Initialized.Add(name)
            Return True
        End Function

        Public Function InitializeLight() As Boolean
            Return Note("Light")
        End Function

        Public Function InitializeSpotLight() As Boolean
            Return Note("SpotLight")
        End Function

        Public Function InitializeLightShader(windowHandle As IntPtr) As Boolean
            Return Note("LightShader")
        End Function

        Public Function InitializeSpotLightShader(windowHandle As IntPtr) As Boolean
            Return Note("SpotLightShader")
        End Function

        Public Function InitializeColorShader(windowHandle As IntPtr) As Boolean
            Return Note("ColorShader")
        End Function

        Public Function InitializeColorShaderW(windowHandle As IntPtr) As Boolean
            Return Note("ColorShaderW")
        End Function

        Public Function InitializeColorNormalShader(windowHandle As IntPtr) As Boolean
            Return Note("ColorNormalShader")
        End Function

        Public Function InitializeColorNormal2Shader(windowHandle As IntPtr) As Boolean
            Return Note("ColorNormal2Shader")
        End Function

        Public Function InitializeTextureShader(windowHandle As IntPtr) As Boolean
            Return Note("TextureShader")
        End Function

        Public Function InitializeReflectionShader(windowHandle As IntPtr) As Boolean
            Return Note("ReflectionShader")
        End Function

        Public Function InitializeDepthShader(windowHandle As IntPtr) As Boolean
            Return Note("DepthShader")
        End Function

        Public Function InitializeShadowShader(windowHandle As IntPtr) As Boolean
            Return Note("ShadowShader")
        End Function

        Public Function InitializeRenderTexture(windowHandle As IntPtr, width As Integer, height As Integer) As Boolean
            Return Note("RenderTexture")
        End Function

    End Class

End Namespace
