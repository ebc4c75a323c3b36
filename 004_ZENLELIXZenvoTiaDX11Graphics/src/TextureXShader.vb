' Sets up and drives one Direct3D 11 shader pipeline that draws indexed meshes either with paired
' diffuse and normal-map textures or, when UseTexture is False, through a tessellated colour path
' with hull and domain shaders. Initialize compiles the shaders, builds the input layout, the
' dynamic constant buffer and, on the textured path, sixteen texture pairs and a sampler. Each
' Render call first fills the constant buffer from the shared Graphics settings and the camera,
' then binds the stages and draws. UseTexture must be chosen before Initialize, because it decides
' which shaders are compiled and whether textures exist. ShuddownShader and Dispose release the
' GPU objects.
Imports SharpDX
Imports SharpDX.Direct3D
Imports SharpDX.Direct3D11
Imports SharpDX.DXGI
Imports SharpDX.D3DCompiler
Imports ZENLELIX.ZenvoTia.DX11.System
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Drawing.Imaging

''' <summary>
''' The TextureXShader renders a 3D model with diffuse and normal map textures, or with color information when UseTexture is False.
''' </summary>
Public Class TextureXShader
    Implements ICloneable
    Implements IDisposable

#Region "structures"

    ''' <summary>
    ''' Sequential layout keeps the fields in the order the input layout expects: position at 0,
    ''' normal at 12, colour at 24, texcoord at 40, tangent at 48 and binormal at 60, giving a
    ''' 72-byte vertex.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Friend Structure Vertex
        Public position As Vector3
        Public normal As Vector3
        Public color As Vector4
        Public texcoord As Vector2
        Public tangent As Vector3
        Public binormal As Vector3
        Public Shared AppendAlignedElement As Integer = 12
        Public Shared AppendAlignedElement2 As Integer = 24
    End Structure


    ''' <summary>
    ''' Field order must match the shader's constant buffer. Two Vector4s (32 bytes), three matrices
    ''' (192) and seven Vector4s (112) make 336 bytes, a multiple of 16 as constant buffers require.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Friend Structure MatrixBuffer
        Public camera As Vector4
        Public focus As Vector4
        Public world As Matrix
        Public view As Matrix
        Public projection As Matrix
        Public settings As Vector4
        Public settings2 As Vector4
        Public backColor As Vector4
        Public SpecularLightDirection As Vector4
        Public DirectionalLightDirection As Vector4
        Public lightDarkness As Vector4
        Public MaterialDiffuse As Vector4
    End Structure

#End Region

    ''' <summary>
    ''' Supplies the lighting switches, factors, light angles, back-face colour, camera and screen
    ''' depth read on every frame; some of its values are clamped and written back here.
    ''' </summary>
    Private _Graphics As Graphics

    Private m_VertexShader As VertexShader

    Private Property Graphics() As Graphics
        Get
            Return Me._Graphics
        End Get
        Set(ByVal value As Graphics)
            Me._Graphics = value
        End Set
    End Property

    Private Property VertexShader() As VertexShader
        Get
            Return Me.m_VertexShader
        End Get
        Set(ByVal value As VertexShader)
            Me.m_VertexShader = value
        End Set
    End Property

    Private m_PixelShader As PixelShader

    Private Property PixelShader() As PixelShader
        Get
            Return Me.m_PixelShader
        End Get
        Set(ByVal value As PixelShader)
            Me.m_PixelShader = value
        End Set
    End Property

    Private m_DomainShader As DomainShader

    Private Property DomainShader() As DomainShader
        Get
            Return Me.m_DomainShader
        End Get
        Set(ByVal value As DomainShader)
            Me.m_DomainShader = value
        End Set
    End Property

    Private m_HullShader As HullShader

    Private Property HullShader() As HullShader
        Get
            Return Me.m_HullShader
        End Get
        Set(ByVal value As HullShader)
            Me.m_HullShader = value
        End Set
    End Property


    Private m_Layout As InputLayout

    Private Property Layout() As InputLayout
        Get
            Return Me.m_Layout
        End Get
        Set(ByVal value As InputLayout)
            Me.m_Layout = value
        End Set
    End Property

    Private m_ConstantMatrixBuffer As Buffer

    Private Property ConstantMatrixBuffer() As Buffer
        Get
            Return Me.m_ConstantMatrixBuffer
        End Get
        Set(ByVal value As Buffer)
            Me.m_ConstantMatrixBuffer = value
        End Set
    End Property

    Private m_SampleState As SamplerState


    Private Property SampleState() As SamplerState
        Get
            Return Me.m_SampleState
        End Get
        Set(ByVal value As SamplerState)
            Me.m_SampleState = value
        End Set
    End Property
    ''' <summary>
    ''' Read by Initialize to choose the compile path and by every render to choose stages and
    ''' texture bindings, so changing it after Initialize mixes the two paths.
    ''' </summary>
    Public Property UseTexture As Boolean = True
    ''' <summary>
    ''' Diffuse views; slot i pairs with the normal map at the same index of TextureNP.
    ''' </summary>
    Public Property Texture() As ShaderResourceView()

    Public Property TextureNP() As ShaderResourceView()

    ''' <summary>
    ''' Sizes both texture arrays and bounds the Dispose loop.
    ''' </summary>
    Private Max_Textures As Integer = 16

    ''' <summary>
    ''' Picks which texture pair is bound at render time; it must lie between 0 and Max_Textures -
    ''' 1, or the lookup throws and SetShaderParameters returns False.
    ''' </summary>
    Public Property TextureIndex() As Integer = 2

    ''' <summary>
    ''' Shared across all instances and overwritten by every bitmap upload, so after Initialize they
    ''' hold the size of the last texture loaded, the slot 15 normal map.
    ''' </summary>
    Private Shared textureDimX As Integer
    Private Shared textureDimY As Integer

    ''' <summary>
    ''' Initialize
    ''' </summary>
    Public Function Initialize(ByVal device As SharpDX.Direct3D11.Device, ByVal windowHandler As IntPtr, ByVal inGraphics As Graphics) As Boolean
        ' The graphics object is stored first because the shader setup and every later render read
        ' settings from it.
        Me.Graphics = inGraphics
        ' The two file names are only used when UseTexture is False; the textured path compiles
        ' from the embedded shader resource.
        Return InitializeShader(device, inGraphics.D3D.DeviceContext, windowHandler, "color.vs", "color.ps")
    End Function

    ''' <summary>
    ''' Shuddown
    ''' </summary>
    Public Sub Shuddown()
        ShuddownShader()
    End Sub

    ''' <summary>
    ''' Render
    ''' </summary>
    Public Function Render(ByVal deviceContext As DeviceContext, ByVal indexCount As Integer, ByVal worldMatrix As Matrix, ByVal viewMatrix As Matrix, ByVal projectionMatrix As Matrix,
                           ByVal camera As Vector4, ByVal eye As Vector4, ByVal isSelected As Boolean, ByVal FrontFaceBackFaceColorSame As Boolean) As Boolean
        ' Constant buffer and resources are bound first; if that fails nothing is drawn and the
        ' caller gets False.
        If (SetShaderParameters(deviceContext, worldMatrix, viewMatrix, projectionMatrix, camera, eye, isSelected, FrontFaceBackFaceColorSame) = False) Then
            Return False
        End If

        RenderShader(deviceContext, indexCount)

        Return True
    End Function

    ''' <summary>
    ''' RenderShader
    ''' </summary>
    Private Sub RenderShader(deviceContext As DeviceContext, indexCount As Integer)
        ' Binds every stage explicitly so that state left by another shader on the same context
        ' cannot leak into this draw.
        deviceContext.InputAssembler.InputLayout = Layout
        ' The colour path feeds triangles as three-point patches for the hull and domain stages;
        ' the textured path keeps whatever topology the caller set.
        If Me.UseTexture = False Then deviceContext.InputAssembler.PrimitiveTopology = SharpDX.Direct3D.PrimitiveTopology.PatchListWith3ControlPoints
        deviceContext.VertexShader.Set(VertexShader)
        deviceContext.GeometryShader.Set(Nothing)
        deviceContext.PixelShader.Set(PixelShader)

        ' Tessellation stages run only on the colour path; the textured path unbinds them so the
        ' vertex output goes straight to the rasterizer.
        If Me.UseTexture = False Then
            deviceContext.DomainShader.Set(DomainShader)
            deviceContext.HullShader.Set(HullShader)
        Else
            deviceContext.HullShader.Set(Nothing)
            deviceContext.DomainShader.Set(Nothing)
        End If

        ' The sampler goes to slot 0 only when textures are bound.
        If (Me.UseTexture) Then deviceContext.PixelShader.SetSampler(0, SampleState)
        ' Draws from index 0 with base vertex 0, so the caller must already have bound the vertex
        ' and index buffers for the mesh.
        deviceContext.DrawIndexed(indexCount, 0, 0)
    End Sub

    ''' <summary>
    ''' SetShaderParameters
    ''' </summary>
    Private Function SetShaderParameters(deviceContext As DeviceContext, worldMatrix As Matrix, viewMatrix As Matrix, projectionMatrix As Matrix,
                                         ByVal camera As Vector4, ByVal focus As Vector4, ByVal isSelected As Boolean, ByVal FrontFaceBackFaceColorSame As Boolean) As Boolean
        ' Any exception here makes the method return False, and Render then skips the draw.
        Try
            Dim colorvector As Vector4
            Dim lightDarkness As Vector4
            Dim MaterialDiffuse As Vector4

            'Tranpose matrices for shader
            worldMatrix.Transpose()
            ' The matrices are ByVal copies, so transposing them leaves the caller's values
            ' unchanged. Transposing lets HLSL read the row-major SharpDX matrices under its
            ' default column-major packing.
            viewMatrix.Transpose()
            projectionMatrix.Transpose()

            'Locak constant buffer so it can be written to.
            Dim MappedResource As DataStream = Nothing
            ' WriteDiscard hands back fresh memory for the dynamic buffer, so the whole structure
            ' must be rewritten on every call; no earlier contents survive.
            deviceContext.MapSubresource(Me.ConstantMatrixBuffer, MapMode.WriteDiscard, SharpDX.Direct3D11.MapFlags.None, MappedResource)

            'Copy matrices into constant buffer

            If Graphics.BackFaceRendering = True Then
                ' The W component encodes the back-face mode: 1 with back faces rendered in the
                ' same colour, 0 with a separate back colour (X is then forced to 0), and -1 when
                ' back-face rendering is off.
                If FrontFaceBackFaceColorSame Then
                    colorvector = New Vector4(Graphics.UseBackFaceColor, Graphics.UseSpecularLight, Graphics.UseDirectionalLight, 1)
                Else
                    colorvector = New Vector4(0, Graphics.UseSpecularLight, Graphics.UseDirectionalLight, 0)
                End If
            Else
                colorvector = New Vector4(Graphics.UseBackFaceColor, Graphics.UseSpecularLight, Graphics.UseDirectionalLight, -1)
            End If

            ' Only W carries data here: the near-plane distance from the configuration.
            lightDarkness = New Vector4(0.0, 0.0, 0.0, Graphics.DXSystem.Configuration.ScreenNear)
            ' X and Y carry the shared texture size recorded by the last upload, W the far-plane
            ' depth.
            MaterialDiffuse = New Vector4(textureDimX, textureDimY, 0.0, Graphics.DXSystem.Configuration.ScreenDepth)

            ' The clamp writes back into Graphics, so an ambient factor of -0.2 becomes 0 for this
            ' frame and for all later ones.
            If (Graphics.AmbientFactor < 0) Then Graphics.AmbientFactor = 0
            If (Graphics.AmbientFactor > 1) Then Graphics.AmbientFactor = 1

            ' Zero or negative specular power becomes 1 and anything above 32000 is capped, both
            ' stored back into Graphics.
            If (Graphics.SpecularPower <= 0) Then Graphics.SpecularPower = 1
            If (Graphics.SpecularPower > 32000) Then Graphics.SpecularPower = 32000

            Dim MatrixBuff As MatrixBuffer
            MatrixBuff.camera = camera
            MatrixBuff.focus = focus
            MatrixBuff.world = worldMatrix
            MatrixBuff.view = viewMatrix
            MatrixBuff.projection = projectionMatrix
            MatrixBuff.settings = colorvector
            ' Z of settings2 flags a selected object with 1, W passes the edge-shading switch.
            If isSelected Then
                MatrixBuff.settings2 = New Vector4(Graphics.AmbientFactor, Graphics.SpecularPower, 1, Graphics.DoEdgeShading)
            Else
                MatrixBuff.settings2 = New Vector4(Graphics.AmbientFactor, Graphics.SpecularPower, 0, Graphics.DoEdgeShading)
            End If
            MatrixBuff.backColor = Graphics.BackFaceColor
            ' A light with zero plan and elevation angles yields an all-zero vector with W = 0;
            ' rotated lights carry W = 1.
            MatrixBuff.SpecularLightDirection = PerformSpecularLightRotation()
            MatrixBuff.DirectionalLightDirection = PerformLightRotationVector(Graphics.DirectionalLightPlan, Graphics.DirectionalLightElevation)
            MatrixBuff.lightDarkness = lightDarkness
            MatrixBuff.MaterialDiffuse = MaterialDiffuse

            ' Copies the structure's 336 bytes into the mapped memory; the buffer must be unmapped
            ' before the GPU can use it.
            MappedResource.Write(Of MatrixBuffer)(MatrixBuff)

            deviceContext.UnmapSubresource(Me.ConstantMatrixBuffer, 0)
            ' One buffer serves all stages in slot 0, so every shader stage sees the same layout.
            Dim bufferSlotNumber As Integer = 0

            'PS/VS.
            deviceContext.VertexShader.SetConstantBuffer(bufferSlotNumber, Me.ConstantMatrixBuffer)
            deviceContext.PixelShader.SetConstantBuffer(bufferSlotNumber, Me.ConstantMatrixBuffer)

            'HS.
            deviceContext.HullShader.SetConstantBuffer(bufferSlotNumber, Me.ConstantMatrixBuffer)

            'DS.
            deviceContext.DomainShader.SetConstantBuffer(bufferSlotNumber, Me.ConstantMatrixBuffer)

            ' Diffuse texture goes to pixel-shader slot 0 and its normal map to slot 1, both taken
            ' from the same TextureIndex.
            If (Me.UseTexture) Then
                deviceContext.PixelShader.SetShaderResource(0, Texture(Me.TextureIndex))
                deviceContext.PixelShader.SetShaderResource(1, TextureNP(Me.TextureIndex))
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Builds the same settings vectors as SetShaderParameters for callers that need them without
    ''' drawing. Here the back-face W is 0 or -1 only, and W of settings2 is always 0. It also
    ''' applies the ambient and specular clamps to Graphics.
    ''' </summary>
    Public Function GetShadderSettings(ByVal isSelected As Boolean, ByRef settings As Vector4, ByRef settings2 As Vector4, ByRef backcolor As Vector4,
                                       ByRef SpecularLightDirection As Vector4, ByRef DirectionalLightDirection As Vector4) As Boolean

        If Graphics.BackFaceRendering = True Then
            settings = New Vector4(Graphics.UseBackFaceColor, Graphics.UseSpecularLight, Graphics.UseDirectionalLight, 0)
        Else
            settings = New Vector4(Graphics.UseBackFaceColor, Graphics.UseSpecularLight, Graphics.UseDirectionalLight, -1)
        End If

        If (Graphics.AmbientFactor < 0) Then Graphics.AmbientFactor = 0
        If (Graphics.AmbientFactor > 1) Then Graphics.AmbientFactor = 1

        If (Graphics.SpecularPower <= 0) Then Graphics.SpecularPower = 1
        If (Graphics.SpecularPower > 32000) Then Graphics.SpecularPower = 32000

        If isSelected Then
            settings2 = New Vector4(Graphics.AmbientFactor, Graphics.SpecularPower, 1, 0)
        Else
            settings2 = New Vector4(Graphics.AmbientFactor, Graphics.SpecularPower, 0, 0)
        End If
        backcolor = Graphics.BackFaceColor
        SpecularLightDirection = PerformSpecularLightRotation()
        DirectionalLightDirection = PerformLightRotationVector(Graphics.DirectionalLightPlan, Graphics.DirectionalLightElevation)

        Return True
    End Function

    ''' <summary>
    ''' Turns the specular light's plan and elevation offsets, in degrees, into a unit direction
    ''' relative to the camera's current view. The camera's angles around its focus are found first,
    ''' the offsets are added in radians, and the result is converted from spherical to Cartesian
    ''' form.
    ''' </summary>
    Private Function PerformSpecularLightRotation() As Vector4
        Dim RVector As Vector4
        Dim outvec As New Vector4(0.0, 0.0, 0.0, 0.0)

        ' Both offsets at zero short-circuit to the zero vector, skipping the camera maths.
        If Graphics.SpecularLightPlan = 0 AndAlso Graphics.SpecularLightElevation = 0 Then
            RVector = outvec
        Else
            Dim Position = Graphics.Camera.GetPosition
            Dim Focus = Graphics.Camera.GetFocus
            ' Camera offset from the focus point, used as the reference for both angles.
            Dim CameraDistance = Math.Sqrt(Math.Pow((Position.X - Focus.X), 2) + Math.Pow((Position.Y - Focus.Y), 2) + Math.Pow((Position.Z - Focus.Z), 2))
            Dim x = Position.X - Focus.X
            Dim y = Position.Y - Focus.Y
            Dim z = Position.Z - Focus.Z
            Dim xy = Math.Sqrt(Math.Pow((x), 2) + Math.Pow((y), 2))
            Dim ellev As Double = 0.0#
            Try
                ellev = Math.Acos(z / CameraDistance)
            Catch ex As Exception
            End Try
            Dim plan As Double
            Dim cameraEllev As Double = ellev
            ' Azimuth of the camera around the focus in the XY plane.
            plan = CalCulateAngle2(Position.X - Focus.X, Position.Y - Focus.Y)
            ' Camera elevation from the height difference and the horizontal distance.
            ellev = CalCulateAngle2(z, xy)
            cameraEllev = ellev
            plan = plan + (Graphics.SpecularLightPlan * Math.PI / 180)
            ellev = ellev + (Graphics.SpecularLightElevation * Math.PI / 180)
            ' An elevation pushed to -π or below is replaced by the negated camera elevation,
            ' keeping the angle within range.
            If ellev <= -Math.PI Then
                ellev = -cameraEllev                ' There's some limit (Math.PI) because of the potential radius
            End If
            If ellev >= Math.PI Then
                plan = plan
            End If
            ' Abs of the sine keeps X and Y pointing along the plan angle even when the elevation
            ' is negative. For example, with a camera plan of 0, an elevation of π/2 and offsets
            ' of 90° and 0°, the result is about (0, 1, 0, 1).
            outvec.X = Math.Abs(Math.Sin(ellev)) * Math.Cos(plan)
            outvec.Y = Math.Abs(Math.Sin(ellev)) * Math.Sin(plan)
            outvec.Z = Math.Cos(ellev)
            outvec.W = 1
            RVector = outvec
        End If


        Return RVector
    End Function

    ''' <summary>
    ''' Same conversion as the specular rotation, but the plan and elevation offsets are supplied by
    ''' the caller, as the directional light does. Zero for both returns the zero vector with W = 0.
    ''' </summary>
    Private Function PerformLightRotationVector(Plan As Single, Elevation As Single) As Vector4
        Dim RVector As Vector4
        Dim outvec As New Vector4(0.0, 0.0, 0.0, 0.0)

        If Plan = 0 AndAlso Elevation = 0 Then
            RVector = outvec
        Else
            Dim Position = Graphics.Camera.GetPosition
            Dim Focus = Graphics.Camera.GetFocus
            Dim CameraDistance = Math.Sqrt(Math.Pow((Position.X - Focus.X), 2) + Math.Pow((Position.Y - Focus.Y), 2) + Math.Pow((Position.Z - Focus.Z), 2))
            Dim x = Position.X - Focus.X
            Dim y = Position.Y - Focus.Y
            Dim z = Position.Z - Focus.Z
            Dim xy = Math.Sqrt(Math.Pow((x), 2) + Math.Pow((y), 2))
            Dim ellev As Double = 0.0#
            Try
                ellev = Math.Acos(z / CameraDistance)
            Catch ex As Exception
            End Try
            Dim planAngle As Double
            Dim cameraEllev As Double = ellev
            planAngle = CalCulateAngle2(Position.X - Focus.X, Position.Y - Focus.Y)
            ellev = CalCulateAngle2(z, xy)
            cameraEllev = ellev
            ' Degrees become radians here; for example, Plan = 45 adds π/4 to the camera's
            ' azimuth.
            planAngle = planAngle + (Plan * Math.PI / 180)
            ellev = ellev + (Elevation * Math.PI / 180)
            If ellev <= -Math.PI Then
                ellev = -cameraEllev                ' There's some limit (Math.PI) because of the potential radius
            End If
            If ellev >= Math.PI Then
                planAngle = planAngle
            End If
            ' A 90° elevation gives Z = cos(π/2) ≈ 0, so the light lies in the XY plane.
            outvec.X = Math.Abs(Math.Sin(ellev)) * Math.Cos(planAngle)
            outvec.Y = Math.Abs(Math.Sin(ellev)) * Math.Sin(planAngle)
            outvec.Z = Math.Cos(ellev)
            outvec.W = 1
            RVector = outvec
        End If

        Return RVector
    End Function

    ''' <summary>
    ''' ShuddownShader
    ''' </summary>
    Private Sub ShuddownShader()

        ' Each object is released only if it exists and is then set to Nothing, so calling this
        ' twice, for example Shuddown and then Dispose, does no harm. Textures are released only
        ' in Dispose.
        If ConstantMatrixBuffer IsNot Nothing Then
            ConstantMatrixBuffer.Dispose()
            ConstantMatrixBuffer = Nothing
        End If

        If Layout IsNot Nothing Then
            Layout.Dispose()
            Layout = Nothing
        End If

        If PixelShader IsNot Nothing Then
            PixelShader.Dispose()
            PixelShader = Nothing
        End If

        If VertexShader IsNot Nothing Then
            VertexShader.Dispose()
            VertexShader = Nothing
        End If

        If DomainShader IsNot Nothing Then
            DomainShader.Dispose()
            DomainShader = Nothing
        End If

        If HullShader IsNot Nothing Then
            HullShader.Dispose()
            HullShader = Nothing
        End If

        If SampleState IsNot Nothing Then
            SampleState.Dispose()
            SampleState = Nothing
        End If

    End Sub

    ''' <summary>
    ''' InitializeShader
    ''' </summary>
    Private Function InitializeShader(ByVal device As SharpDX.Direct3D11.Device, ByVal context As DeviceContext, ByVal windowHandler As IntPtr, ByVal vsFileName As String, ByVal psFileName As String) As Boolean

        Try
            ' Embedded shader source compiled for the textured vertex and pixel shaders and, on
            ' both paths, for the hull and domain shaders.
            Dim shaderresource = My.Resources.Shader
            Dim vertexShaderByteCode As CompilationResult = Nothing
            Dim pixelShaderByteCode As CompilationResult = Nothing

            If Me.UseTexture = False Then
                'Compile vertex shader
                vertexShaderByteCode = ShaderBytecode.CompileFromFile(vsFileName, "ColorVertexShader", "vs_5_0", ShaderFlags.None, , Nothing)
                'Compile pixel shader
                pixelShaderByteCode = ShaderBytecode.CompileFromFile(psFileName, "ColorPixelShader", "ps_5_0", ShaderFlags.None, , Nothing)
            Else
                'Compile vertex shader
                vertexShaderByteCode = ShaderBytecode.Compile(shaderresource, "TextureVertexShader", "vs_5_0", ShaderFlags.None, , "unknown")
                'Compile pixel shader
                pixelShaderByteCode = ShaderBytecode.Compile(shaderresource, "TexturePixelShader", "ps_5_0", ShaderFlags.None, , "unknown")
            End If

            ' Hull and domain shaders are always created, even though only the colour path binds
            ' them.
            Dim domainShaderByteCode As CompilationResult = ShaderBytecode.Compile(shaderresource, "DSMain", "ds_5_0")
            Dim hullShaderByteCode As CompilationResult = ShaderBytecode.Compile(shaderresource, "HSMain", "hs_5_0")


            'Create the shader objects.
            VertexShader = New VertexShader(device, vertexShaderByteCode)
            PixelShader = New PixelShader(device, pixelShaderByteCode)
            DomainShader = New DomainShader(device, domainShaderByteCode)
            HullShader = New HullShader(device, hullShaderByteCode)

            ' Each element after POSITION is placed right after the previous one, so the offsets
            ' follow the Vertex structure in order. Adding or reordering a field means changing
            ' both.
            Dim inputElementDescs As InputElement() = New InputElement() {
                New InputElement("POSITION", 0, Format.R32G32B32_Float, 0, 0, InputClassification.PerVertexData, 0),
                New InputElement("NORMAL", 0, Format.R32G32B32_Float, InputElement.AppendAligned, 0, InputClassification.PerVertexData, 0),
                New InputElement("COLOR", 0, Format.R32G32B32A32_Float, InputElement.AppendAligned, 0, InputClassification.PerVertexData, 0),
                New InputElement("TEXCOORD", 0, Format.R32G32_Float, InputElement.AppendAligned, 0, InputClassification.PerVertexData, 0),
                New InputElement("TANGENT", 0, Format.R32G32B32_Float, InputElement.AppendAligned, 0, InputClassification.PerVertexData, 0),
                New InputElement("BINORMAL", 0, Format.R32G32B32_Float, InputElement.AppendAligned, 0, InputClassification.PerVertexData, 0)}

            ' The layout is checked against the compiled vertex shader's input signature, so a
            ' semantic missing from the shader makes this throw and the catch below report it.
            Layout = New InputLayout(device, ShaderSignature.GetInputSignature(vertexShaderByteCode), inputElementDescs)

            ' Once the shader objects and the layout exist, the compiled bytecode is no longer
            ' needed.
            vertexShaderByteCode.Dispose()
            pixelShaderByteCode.Dispose()
            domainShaderByteCode.Dispose()
            hullShaderByteCode.Dispose()

            ' Dynamic usage with CPU write access is what lets SetShaderParameters map the buffer
            ' with WriteDiscard on every frame. The size comes from
            ' ColorNormalShader.MatrixBuffer, so that layout must stay the same size as this
            ' class's MatrixBuffer.
            Dim matrixBufferDesc = New BufferDescription() With {
                .Usage = ResourceUsage.Dynamic,
                .SizeInBytes = Utilities.SizeOf(Of ColorNormalShader.MatrixBuffer)(),
                .BindFlags = BindFlags.ConstantBuffer,
                .CpuAccessFlags = CpuAccessFlags.Write,
                .OptionFlags = ResourceOptionFlags.None,
                .StructureByteStride = 0
            }

            ' Created on both paths, because every render writes the constant buffer.
            ConstantMatrixBuffer = New Buffer(device, matrixBufferDesc)

            If (Me.UseTexture) Then
                ' Both arrays get Max_Textures slots; every index from 0 to 15 is filled below
                ' with a diffuse and normal pair.
                ReDim Texture(0 To Max_Textures - 1)
                ReDim TextureNP(0 To Max_Textures - 1)

                Dim brickDiffuseBitmap As Bitmap = My.Resources.brick_4_diff_4k
                Dim brickNormalBitmap As Bitmap = My.Resources.brick_4_nor_dx_4k
                brickDiffuseBitmap.Dispose()
                brickNormalBitmap.Dispose()
                ' Each load also overwrites the shared textureDimX and textureDimY, so the last
                ' call decides the values sent to the shader.
                Me.Texture(0) = LoadTextureFromFile(device, context, My.Resources.brick_4_diff_4k)
                Me.TextureNP(0) = LoadTextureFromFile(device, context, My.Resources.brick_4_nor_dx_4k)
                Me.Texture(1) = LoadTextureFromFile(device, context, My.Resources.Stone_Texture_diff)
                Me.TextureNP(1) = LoadTextureFromFile(device, context, My.Resources.Stone_Texture_nor)
                Me.Texture(2) = LoadTextureFromFile(device, context, My.Resources.rough_concrete_diff_2k)
                Me.TextureNP(2) = LoadTextureFromFile(device, context, My.Resources.rough_concrete_nor_dx_2k)
                Me.Texture(3) = LoadTextureFromFile(device, context, My.Resources.metal_grate_rusty_diff_2k)
                Me.TextureNP(3) = LoadTextureFromFile(device, context, My.Resources.metal_grate_rusty_nor_dx_2k)
                Me.Texture(4) = LoadTextureFromFile(device, context, My.Resources.rusty_metal_grid_diff_2k)
                Me.TextureNP(4) = LoadTextureFromFile(device, context, My.Resources.rusty_metal_grid_nor_dx_2k)

                Me.Texture(5) = LoadTextureFromFile(device, context, My.Resources.granite_tile_diff_2k)
                Me.TextureNP(5) = LoadTextureFromFile(device, context, My.Resources.granite_tile_nor_dx_2k)

                Me.Texture(6) = LoadTextureFromFile(device, context, My.Resources.concrete_wall_003_diff_2k)
                Me.TextureNP(6) = LoadTextureFromFile(device, context, My.Resources.concrete_wall_003_nor_dx_2k)

                Me.Texture(7) = LoadTextureFromFile(device, context, My.Resources.concrete_wall_008_diff_2k)
                Me.TextureNP(7) = LoadTextureFromFile(device, context, My.Resources.concrete_wall_008_nor_dx_2k)

                Me.Texture(8) = LoadTextureFromFile(device, context, My.Resources.painted_concrete_diff_2k)
                Me.TextureNP(8) = LoadTextureFromFile(device, context, My.Resources.painted_concrete_nor_dx_2k)


                Me.Texture(9) = LoadTextureFromFile(device, context, My.Resources.concrete_floor_02_diff_2k)
                Me.TextureNP(9) = LoadTextureFromFile(device, context, My.Resources.concrete_floor_02_nor_dx_2k)

                Me.Texture(10) = LoadTextureFromFile(device, context, My.Resources.concrete_layers_02_diff_2k)
                Me.TextureNP(10) = LoadTextureFromFile(device, context, My.Resources.concrete_layers_02_nor_dx_2k)

                Me.Texture(11) = LoadTextureFromFile(device, context, My.Resources.concrete_floor_worn_001_diff_2k)
                Me.TextureNP(11) = LoadTextureFromFile(device, context, My.Resources.concrete_floor_worn_001_nor_dx_2k)

                Me.Texture(12) = LoadTextureFromFile(device, context, My.Resources.slab_tiles_diff_2k)
                Me.TextureNP(12) = LoadTextureFromFile(device, context, My.Resources.slab_tiles_nor_dx_2k)

                Me.Texture(13) = LoadTextureFromFile(device, context, My.Resources.blue_metal_plate_diff_2k)
                Me.TextureNP(13) = LoadTextureFromFile(device, context, My.Resources.blue_metal_plate_nor_dx_2k)

                Me.Texture(14) = LoadTextureFromFile(device, context, My.Resources.metal_plate_diff_2k)
                Me.TextureNP(14) = LoadTextureFromFile(device, context, My.Resources.metal_plate_nor_dx_2k)

                Me.Texture(15) = LoadTextureFromFile(device, context, My.Resources.green_metal_rust_diff_2k)
                Me.TextureNP(15) = LoadTextureFromFile(device, context, My.Resources.green_metal_rust_nor_dx_2k)

                ' Trilinear filtering with wrapping in all directions lets texture coordinates
                ' outside 0 to 1 repeat the pattern. MaximumLod 0 keeps sampling on the top level,
                ' matching the single mip level each texture has.
                Dim samplerDesc = New SamplerStateDescription() With {
                    .Filter = Filter.MinMagMipLinear,
                    .AddressU = TextureAddressMode.Wrap,
                    .AddressV = TextureAddressMode.Wrap,
                    .AddressW = TextureAddressMode.Wrap,
                    .MipLodBias = 0,
                    .MaximumAnisotropy = 1,
                    .ComparisonFunction = Comparison.Always,
                    .BorderColor = New Color4(0, 0, 0, 0),
                    .MinimumLod = 0,
                    .MaximumLod = 0
                }

                SampleState = New SamplerState(device, samplerDesc)
            End If

            Return True
        Catch ex As Exception
            ' Objects created before the failure stay assigned and are released later by
            ' ShuddownShader or Dispose.
            MessageBox.Show("Error initializing shader. Error is " + ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The extension test ignores case, so ".DDS" and ".dds" take the same path; every other
    ''' extension is loaded as a bitmap.
    ''' </summary>
    Private Function LoadTextureFromFile(device As SharpDX.Direct3D11.Device, context As DeviceContext, filename As String) As ShaderResourceView
        ' Check file extension. If DDS, treat as a cube map directly
        If Path.GetExtension(filename).ToLower() = ".dds" Then
            Dim isCubeMap As Boolean
            Return CreateTextureFromDDS(device, context, File.ReadAllBytes(filename), isCubeMap)
        Else
            Return CreateTextureFromBitmap(device, context, filename)
        End If
    End Function

    ''' <summary>
    ''' The Using block disposes the passed bitmap once its pixels are on the GPU, so callers must
    ''' not use it afterwards.
    ''' </summary>
    Private Function LoadTextureFromFile(device As SharpDX.Direct3D11.Device, context As DeviceContext, sourceBitmap As Bitmap) As ShaderResourceView
        Using sourceBitmap
            Return CreateTextureFromBitmap(device, context, sourceBitmap)
        End Using
    End Function

    Private Shared Function CreateTextureFromDDS(device As SharpDX.Direct3D11.Device, context As DeviceContext, data() As Byte, ByRef isCubeMap As Boolean) As ShaderResourceView


    End Function

    ''' <summary>
    ''' Uploads one bitmap as a single-mip 32-bit texture and returns a shader view of it, recording
    ''' the image size in the shared dimension fields.
    ''' </summary>
    Private Shared Function CreateTextureFromBitmap(device As SharpDX.Direct3D11.Device, context As DeviceContext, filename As String) As ShaderResourceView
        ' Load image
        Dim sourceBitmap = New Bitmap(filename)

        Dim dimX As Integer = sourceBitmap.Width
        Dim dimY As Integer = sourceBitmap.Height
        textureDimX = dimX
        textureDimY = dimY

        ' B8G8R8A8 matches the byte order that Format32bppArgb produces in memory on little-endian
        ' machines, so the pixels are copied without swizzling.
        Dim textureDescription = New Texture2DDescription() With {
            .MipLevels = 1,
            .Format = Format.B8G8R8A8_UNorm,
            .Width = dimX,
            .Height = dimY,
            .ArraySize = 1,
            .BindFlags = BindFlags.ShaderResource,
            .Usage = ResourceUsage.Default,
            .SampleDescription = New SampleDescription(1, 0)
        }

        ' Lock the image data so the pixel information is accessible
        Dim data As BitmapData = sourceBitmap.LockBits(New Global.System.Drawing.Rectangle(0, 0, sourceBitmap.Width, sourceBitmap.Height), ImageLockMode.[ReadOnly], PixelFormat.Format32bppArgb)

        ' Create texture
        Dim dataRect = New DataRectangle(data.Scan0, data.Stride)

        ' The row pitch comes from the locked stride, and the texture copies the pixels while it
        ' is created, so the bits may be unlocked right after this call.
        Dim textureObject = New Texture2D(device, textureDescription, New DataRectangle() {dataRect})
        sourceBitmap.UnlockBits(data)

        Dim textureView = New ShaderResourceView(device, textureObject)
        ' The view keeps its own reference to the texture, so releasing this wrapper does not free
        ' the GPU resource the view uses.
        textureObject.Dispose()

        Return textureView
    End Function

    ''' <summary>
    ''' Same upload as the file-name overload but for a bitmap already in memory; the bitmap is left
    ''' open for the caller to dispose.
    ''' </summary>
    Private Shared Function CreateTextureFromBitmap(device As SharpDX.Direct3D11.Device, context As DeviceContext, sourceBitmap As Bitmap) As ShaderResourceView

        Dim dimX As Integer = sourceBitmap.Width
        Dim dimY As Integer = sourceBitmap.Height
        textureDimX = dimX
        textureDimY = dimY

        Dim textureDescription = New Texture2DDescription() With {
            .MipLevels = 1,
            .Format = Format.B8G8R8A8_UNorm,
            .Width = dimX,
            .Height = dimY,
            .ArraySize = 1,
            .BindFlags = BindFlags.ShaderResource,
            .Usage = ResourceUsage.Default,
            .SampleDescription = New SampleDescription(1, 0)
        }

        ' Lock the image data so the pixel information is accessible
        Dim data As BitmapData = sourceBitmap.LockBits(New Global.System.Drawing.Rectangle(0, 0, sourceBitmap.Width, sourceBitmap.Height), ImageLockMode.[ReadOnly], PixelFormat.Format32bppArgb)

        ' Create texture
        Dim dataRect = New DataRectangle(data.Scan0, data.Stride)

        Dim textureObject = New Texture2D(device, textureDescription, New DataRectangle() {dataRect})
        sourceBitmap.UnlockBits(data)

        Dim textureView = New ShaderResourceView(device, textureObject)
        textureObject.Dispose()

        Return textureView
    End Function

    ''' <summary>
    ''' Clone object
    ''' </summary>
    ''' <returns>Clone object</returns>
    Public Function Clone() As Object Implements ICloneable.Clone
        ' The copy is shallow: both objects share the same shaders, buffers, sampler and texture
        ' arrays, so disposing either one releases them for both.
        Return Me.MemberwiseClone
    End Function


    ''' <summary>
    ''' Dispose
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ShuddownShader()

        ' The array null checks cover the colour path, where the texture arrays are never
        ' allocated.
        For i = 0 To Max_Textures - 1
            If Me.Texture IsNot Nothing AndAlso Me.Texture(i) IsNot Nothing Then
                Me.Texture(i).Dispose()
                Me.Texture(i) = Nothing
            End If

            If Me.TextureNP IsNot Nothing AndAlso Me.TextureNP(i) IsNot Nothing Then
                Me.TextureNP(i).Dispose()
                Me.TextureNP(i) = Nothing
            End If
        Next

    End Sub

End Class
