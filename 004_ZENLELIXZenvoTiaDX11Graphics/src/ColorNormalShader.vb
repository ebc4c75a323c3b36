' Sets up and drives a Direct3D 11 drawing pipeline through SharpDX for indexed geometry.
' Initialize compiles the vertex, pixel, hull and domain shaders, builds the input layout matching
' Vertex and creates a dynamic constant buffer sized to MatrixBuffer; when UseTexture is set it
' also loads a pair of textures and a sampler. Each Render call refills that buffer through
' SetShaderParameters and then binds the stages and draws in RenderShader. The buffer holds
' transposed matrices, lighting flags read from the shared Graphics object, and two light
' directions built from the camera-to-focus direction. UseTexture and TextureIndex have to be set
' before Initialize because they decide what is compiled and loaded. Shuddown or Dispose then
' release the GPU objects.
Option Explicit On
Option Strict On



Imports SharpDX
Imports SharpDX.Direct3D11
Imports SharpDX.D3DCompiler
Imports System.Runtime.InteropServices

''' <summary>
''' Owns every shader, layout, buffer, sampler and texture object it creates, and releases them in
''' Shuddown or Dispose.
''' </summary>
Public Class ColorNormalShader
    Implements ICloneable
    Implements IDisposable


#Region "structures"

        ''' <summary>
        ''' Per-vertex data in the same order as the input elements built in InitializeShader:
        ''' position 12 bytes, normal 12, color 16, texcoord 8, tangent 12 and binormal 12, a
        ''' 72-byte stride. The two shared fields are not instance data, so they do not change that
        ''' size. Their values 12 and 24 equal the byte offsets at which normal and color start.
        ''' </summary>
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
        ''' Written into the constant buffer as one block, so the field order must match the
        ''' shader's constant buffer. Its size is 2 vectors (32 bytes), 3 matrices (192) and 7
        ''' vectors (112), which makes 336 bytes, a multiple of 16 as constant buffers require.
        ''' </summary>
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

    ''' <summary>
    ''' Shared renderer state that supplies the lighting switches, factors, camera and screen range.
    ''' It is assigned in Initialize and must be set before Render or GetShadderSettings runs.
    ''' </summary>
    Private Property Graphics As Graphics

    Private m_VertexShader As VertexShader
    Private m_PixelShader As PixelShader
    Private m_DomainShader As DomainShader
    Private m_HullShader As HullShader
    Private m_Layout As InputLayout
    Private m_ConstantMatrixBuffer As Direct3D11.Buffer
    Private m_SampleState As SamplerState

    Private Property VertexShader() As VertexShader
        Get
            Return m_VertexShader
        End Get
        Set(value As VertexShader)
            m_VertexShader = value
        End Set
    End Property

    Private Property PixelShader() As PixelShader
        Get
            Return m_PixelShader
        End Get
        Set(value As PixelShader)
            m_PixelShader = value
        End Set
    End Property

    Private Property DomainShader() As DomainShader
        Get
            Return m_DomainShader
        End Get
        Set(value As DomainShader)
            m_DomainShader = value
        End Set
    End Property

    Private Property HullShader() As HullShader
        Get
            Return m_HullShader
        End Get
        Set(value As HullShader)
            m_HullShader = value
        End Set
    End Property

    Private Property Layout() As InputLayout
        Get
            Return m_Layout
        End Get
        Set(value As InputLayout)
            m_Layout = value
        End Set
    End Property

    Private Property ConstantMatrixBuffer() As Direct3D11.Buffer
        Get
            Return m_ConstantMatrixBuffer
        End Get
        Set(value As Direct3D11.Buffer)
            m_ConstantMatrixBuffer = value
        End Set
    End Property

    Private Property SampleState() As SamplerState
        Get
            Return m_SampleState
        End Get
        Set(value As SamplerState)
            m_SampleState = value
        End Set
    End Property

    ''' <summary>
    ''' Chooses between two pipelines. When False, shaders come from the embedded resource and
    ''' drawing uses tessellation. When True, the vertex and pixel shaders come from files and
    ''' textures are bound. It is read both at Initialize and at every render, so it should keep the
    ''' value it had at Initialize.
    ''' </summary>
    Public Property UseTexture() As Boolean = False
    Public Property Texture() As ShaderResourceView
    Public Property TextureNP() As ShaderResourceView
    ''' <summary>
    ''' Values 0 to 4 choose a texture pair in InitializeShader, with 4 loading the same pair as 0.
    ''' Any other value matches no case and leaves Texture and TextureNP as they were.
    ''' </summary>
    Public Property TextureIndex As Integer = 0

    ''' <summary>
    ''' Shared by all instances, so the width and height of the last texture created by any instance
    ''' are what reach the shader in MaterialDiffuse. Both stay 0 until a texture is created.
    ''' </summary>
    Private Shared textureDimX As Integer
    Private Shared textureDimY As Integer

#End Region

    ''' <summary>
    ''' Returns False only when InitializeShader fails. The file names are used only on the textured
    ''' path.
    ''' </summary>
    Public Function Initialize(ByVal device As Device, ByVal windowHandler As IntPtr, inGraphics As Graphics) As Boolean

        Graphics = inGraphics

        'initialize the vertex and pixel shader
        If (InitializeShader(device, inGraphics.D3D.DeviceContext, windowHandler, "color.vs", "color.ps") = False) Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Releases and clears every object, so a second call finds nothing left to release.
    ''' </summary>
    Public Sub Shuddown()

        ShuddownShader()

    End Sub

    ''' <summary>
    ''' Returns False without drawing when the constant buffer cannot be updated. The eye vector is
    ''' stored as focus in the buffer.
    ''' </summary>
    Public Function Render(ByVal deviceContext As DeviceContext, ByVal indexCount As Integer, ByVal worldMatrix As Matrix, ByVal viewMatrix As Matrix, ByVal projectionMatrix As Matrix, ByVal camera As Vector4, ByVal eye As Vector4, ByVal isSelected As Boolean, FrontFaceBackFaceColorSame As Boolean) As Boolean

        If (SetShaderParameters(deviceContext, worldMatrix, viewMatrix, projectionMatrix, camera, eye, isSelected, FrontFaceBackFaceColorSame) = False) Then
            Return False
        End If

        RenderShader(deviceContext, indexCount)

        Return True
    End Function

    ''' <summary>
    ''' Binds the input layout, shaders and sampler for the current pipeline choice, then draws
    ''' indexCount indices starting at index 0 and base vertex 0.
    ''' </summary>
    Private Sub RenderShader(ByVal deviceContext As DeviceContext, ByVal indexCount As Integer)

        'set the vertex input layout
        deviceContext.InputAssembler.InputLayout = Layout

        If (UseTexture = False) Then
            ' Tessellation requires patch input, and each three indices form one patch for the
            ' hull shader. The textured path leaves the topology as the context already has it.
            deviceContext.InputAssembler.PrimitiveTopology = SharpDX.Direct3D.PrimitiveTopology.PatchListWith3ControlPoints
        End If

        'set the vertex and pixel shader that will be used to render
        deviceContext.VertexShader.[Set](VertexShader)
        ' Clears any geometry shader left bound by other drawing so that it does not run here.
        deviceContext.GeometryShader.[Set](Nothing)
        deviceContext.PixelShader.[Set](PixelShader)

        ' The textured path clears the hull and domain stages so that tessellation left from an
        ' earlier draw does not apply.
        If (UseTexture = False) Then
            'set the domain and hull shader that will be used to render
            deviceContext.DomainShader.[Set](DomainShader)
            deviceContext.HullShader.[Set](HullShader)
        Else
            deviceContext.HullShader.Set(Nothing)
            deviceContext.DomainShader.Set(Nothing)
        End If

        ' The sampler goes to slot 0, which pairs with the texture slots bound in
        ' SetShaderParameters.
        If (UseTexture = True) Then
            'set the sampler state in the pixel shader
            deviceContext.PixelShader.SetSampler(0, SampleState)
        End If


        'render the triangle
        deviceContext.DrawIndexed(indexCount, 0, 0)


    End Sub

    ''' <summary>
    ''' Fills the constant buffer and binds it to the vertex, pixel, hull and domain stages. Any
    ''' exception makes it return False. Matrix is a structure passed ByVal, so the transposes below
    ''' change only local copies and leave the caller's matrices as they were.
    ''' </summary>
    Private Function SetShaderParameters(ByVal deviceContext As DeviceContext, worldMatrix As Matrix, viewMatrix As Matrix, projectionMatrix As Matrix, camera As Vector4, focus As Vector4, isSelected As Boolean, FrontFaceBackFaceColorSame As Boolean) As Boolean

        Try
            'transpose matrices for shader
            worldMatrix.Transpose()
            ' Transposed so that the row-major SharpDX matrices read correctly under HLSL's
            ' default column-major constant packing.
            viewMatrix.Transpose()
            projectionMatrix.Transpose()

            Dim MappedResource As DataStream = Nothing
            ' WriteDiscard hands back fresh memory and drops the old contents, so the whole
            ' structure has to be written on every call, as it is below.
            deviceContext.MapSubresource(ConstantMatrixBuffer, MapMode.WriteDiscard, SharpDX.Direct3D11.MapFlags.None, MappedResource)

            'prepare the matrix buffer
            Dim shaderBuffer As MatrixBuffer
            ' W encodes the face mode. With back-face rendering on and the same-color flag set, W
            ' is 1 and X comes from UseBackFaceColor. With the flag clear, W is 0 and X is forced
            ' to 0. With back-face rendering off, W is -1.
            Dim settings As Vector4
            'X is single sided or doublesided
            'Y is specular light
            'Z is directional light

            If Graphics.BackFaceRendering Then
                If FrontFaceBackFaceColorSame Then
                    settings = New Vector4(CSng(Graphics.UseBackFaceColor), CSng(Graphics.UseSpecularLight), CSng(Graphics.UseDirectionalLight), 1)
                Else
                    settings = New Vector4(0, CSng(Graphics.UseSpecularLight), CSng(Graphics.UseDirectionalLight), 0)
                End If
            Else
                settings = New Vector4(CSng(Graphics.UseBackFaceColor), CSng(Graphics.UseSpecularLight), CSng(Graphics.UseDirectionalLight), -1)
            End If


            ' X holds the ambient factor, Y the specular power, Z 1 or 0 for selection, and W the
            ' edge-shading switch.
            Dim settings2 As Vector4

            ' lightDarkness carries only the near plane in W. MaterialDiffuse carries the texture
            ' size in X and Y and the screen depth in W.
            Dim lightDarkness As Vector4 = New Vector4(0, 0, 0, Graphics.DXSystem.Configuration.ScreenNear)
            Dim MaterialDiffuse As Vector4 = New Vector4(textureDimX, textureDimY, 0, Graphics.DXSystem.Configuration.ScreenDepth)

            ' The clamps are written back into Graphics, so the stored values stay corrected. For
            ' example, an ambient factor of 1.5 becomes 1, a specular power of 0 or -3 becomes 1,
            ' and 50000 becomes 32000.
            If Graphics.AmbientFactor < 0 Then
                Graphics.AmbientFactor = 0
            End If

            If Graphics.AmbientFactor > 1 Then
                Graphics.AmbientFactor = 1
            End If

            If Graphics.SpecularPower <= 0 Then
                Graphics.SpecularPower = 1
            End If

            If Graphics.SpecularPower > 32000 Then
                Graphics.SpecularPower = 32000
            End If

            shaderBuffer.camera = camera
            shaderBuffer.focus = focus
            shaderBuffer.world = worldMatrix
            shaderBuffer.view = viewMatrix
            shaderBuffer.projection = projectionMatrix
            shaderBuffer.settings = settings

            If isSelected Then
                settings2 = New Vector4(Graphics.AmbientFactor, Graphics.SpecularPower, 1, CSng(Graphics.DoEdgeShading))
            Else
                settings2 = New Vector4(Graphics.AmbientFactor, Graphics.SpecularPower, 0, CSng(Graphics.DoEdgeShading))
            End If
            shaderBuffer.settings2 = settings2

            shaderBuffer.backColor = Graphics.BackFaceColor
            ' Both directions come back as all zeros with W 0 when their plan and elevation
            ' offsets are both 0; otherwise they are unit vectors with W 1.
            shaderBuffer.SpecularLightDirection = PerformSpecularLightRotation()
            shaderBuffer.DirectionalLightDirection = PerformLightRotationVector(Graphics.DirectionalLightPlan, Graphics.DirectionalLightElevation)
            shaderBuffer.lightDarkness = lightDarkness
            shaderBuffer.MaterialDiffuse = MaterialDiffuse
            ' The structure is written at the start of the mapped memory. The buffer must be
            ' unmapped before it is bound and drawn with.
            MappedResource.Write(shaderBuffer)
            deviceContext.UnmapSubresource(ConstantMatrixBuffer, 0)

            ' Every stage reads the same buffer in slot 0, so each shader stage must declare it at
            ' register 0.
            Dim bufferNumber As Integer = 0
            'set the constant buffer in all shader stages


            deviceContext.VertexShader.SetConstantBuffer(bufferNumber, ConstantMatrixBuffer)
            deviceContext.PixelShader.SetConstantBuffer(bufferNumber, ConstantMatrixBuffer)
            deviceContext.HullShader.SetConstantBuffer(bufferNumber, ConstantMatrixBuffer)
            deviceContext.DomainShader.SetConstantBuffer(bufferNumber, ConstantMatrixBuffer)

            ' Slot 0 receives Texture and slot 1 receives TextureNP. Both are read with the
            ' sampler in slot 0.
            If (UseTexture = True) Then
                'set the texture resource in the pixel shader
                deviceContext.PixelShader.SetShaderResource(0, Texture)
                deviceContext.PixelShader.SetShaderResource(1, TextureNP)
            End If


            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Works out the same lighting values as SetShaderParameters without touching the GPU, and
    ''' always returns True. Unlike SetShaderParameters, settings.W is 0 whenever back-face
    ''' rendering is on, and settings2.W is always 0. The same clamps are written back into
    ''' Graphics.
    ''' </summary>
    Public Function GetShadderSettings(isSelected As Boolean, ByRef settings As Vector4, ByRef settings2 As Vector4, ByRef backcolor As Vector4, ByRef SpecularLightDirection As Vector4, ByRef DirectionalLightDirection As Vector4) As Boolean
        If Graphics.BackFaceRendering Then
            settings = New Vector4(CSng(Graphics.UseBackFaceColor), CSng(Graphics.UseSpecularLight), CSng(Graphics.UseDirectionalLight), 0)
        Else
            settings = New Vector4(CSng(Graphics.UseBackFaceColor), CSng(Graphics.UseSpecularLight), CSng(Graphics.UseDirectionalLight), -1)
        End If

        If Graphics.AmbientFactor < 0 Then
            Graphics.AmbientFactor = 0
        End If

        If Graphics.AmbientFactor > 1 Then
            Graphics.AmbientFactor = 1
        End If

        If Graphics.SpecularPower <= 0 Then
            Graphics.SpecularPower = 1
        End If

        If Graphics.SpecularPower > 32000 Then
            Graphics.SpecularPower = 32000
        End If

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
    ''' Turns the camera-to-focus direction into a plan angle and an elevation angle, adds the
    ''' specular offsets given in degrees, and converts the result back to a direction vector. For
    ''' example, offsets of 90 degrees add pi/2, about 1.5708 radians.
    ''' </summary>
    Private Function PerformSpecularLightRotation() As Vector4
        Dim Vector As New Vector4(0, 0, 0, 0)
        ' A zero vector with W 0 is returned when both offsets are 0, without reading the camera.
        If Graphics.SpecularLightPlan = 0 AndAlso Graphics.SpecularLightElevation = 0 Then
            Return Vector
        End If

        Dim campos As Vector3 = Graphics.Camera.GetPosition
        Dim focpos As Vector3 = Graphics.Camera.GetFocus

        Dim Diameter As Double = Math.Sqrt(Math.Pow(campos.X - focpos.X, 2) + Math.Pow(campos.Y - focpos.Y, 2) + Math.Pow(campos.Z - focpos.Z, 2))

        Dim xDiff As Double = campos.X - focpos.X
        Dim yDiff As Double = campos.Y - focpos.Y
        Dim zDiff As Double = campos.Z - focpos.Z

        Dim HorizantalDiameter As Double = Math.Sqrt(Math.Pow(xDiff, 2) + Math.Pow(yDiff, 2))
        Dim RadAngle As Double = 0
        Try
            RadAngle = Math.Acos(zDiff / Diameter) '0 to 180
        Catch ex As Exception

        End Try

        Dim Radpos As Double = RadAngle
        ' The plan angle is taken from the horizontal X and Y difference, and the elevation from
        ' the vertical Z difference paired with the horizontal length.
        Dim RadAnglePlan As Double = System.CalCulateAngle2(campos.X - focpos.X, campos.Y - focpos.Y)
        RadAngle = System.CalCulateAngle2(zDiff, HorizantalDiameter)

        Radpos = RadAngle

        RadAnglePlan = RadAnglePlan + Graphics.SpecularLightPlan * Math.PI / 180
        RadAngle = RadAngle + Graphics.SpecularLightElevation * Math.PI / 180

        ' When the offset pushes the elevation to -pi or below, the negated unrotated elevation is
        ' used in its place.
        If (RadAngle <= -Math.PI) Then
            RadAngle = -Radpos
        End If

        If (RadAngle >= Math.PI) Then
            RadAnglePlan = RadAnglePlan
        End If

        ' The spherical conversion gives unit length, since sin squared times (cos squared plus
        ' sin squared) plus cos squared equals 1. For example, an elevation of pi/2 with a plan
        ' angle of 0 gives (1, 0, 0). Abs keeps the horizontal scale non-negative, so only
        ' RadAnglePlan sets the horizontal heading.
        Vector.X = CSng(Math.Abs(Math.Sin(RadAngle)) * Math.Cos(RadAnglePlan))
        Vector.Y = CSng(Math.Abs(Math.Sin(RadAngle)) * Math.Sin(RadAnglePlan))
        Vector.Z = CSng(Math.Cos(RadAngle))

        Vector.W = 1
        Return Vector

    End Function

    ''' <summary>
    ''' Performs the same rotation as PerformSpecularLightRotation but takes the offsets as
    ''' arguments. SetShaderParameters and GetShadderSettings use it for the directional light.
    ''' </summary>
    Private Function PerformLightRotationVector(Plan As Single, Elevation As Single) As Vector4
        Dim Vector As New Vector4(0, 0, 0, 0)
        ' Zero offsets again give the zero vector with W 0.
        If Plan = 0 AndAlso Elevation = 0 Then
            Return Vector
        End If

        Dim campos As Vector3 = Graphics.Camera.GetPosition
        Dim focpos As Vector3 = Graphics.Camera.GetFocus

        Dim Diameter As Double = Math.Sqrt(Math.Pow(campos.X - focpos.X, 2) + Math.Pow(campos.Y - focpos.Y, 2) + Math.Pow(campos.Z - focpos.Z, 2))

        Dim xDiff As Double = campos.X - focpos.X
        Dim yDiff As Double = campos.Y - focpos.Y
        Dim zDiff As Double = campos.Z - focpos.Z

        Dim HorizantalDiameter As Double = Math.Sqrt(Math.Pow(xDiff, 2) + Math.Pow(yDiff, 2))
        Dim RadAngle As Double = 0
        Try
            RadAngle = Math.Acos(zDiff / Diameter) '0 to 180
        Catch ex As Exception

        End Try

        Dim Radpos As Double = RadAngle
        Dim RadAnglePlan As Double = System.CalCulateAngle2(campos.X - focpos.X, campos.Y - focpos.Y)
        RadAngle = System.CalCulateAngle2(zDiff, HorizantalDiameter)

        Radpos = RadAngle

        RadAnglePlan = RadAnglePlan + Plan * Math.PI / 180


        ' Degrees are converted to radians before they are added. An elevation of 180 gives pi.
        RadAngle = RadAngle + Elevation * Math.PI / 180

        If (RadAngle <= -Math.PI) Then
            RadAngle = -Radpos
        End If

        If (RadAngle >= Math.PI) Then
            RadAnglePlan = RadAnglePlan
        End If

        ' Here too the result is of unit length and W is set to 1.
        Vector.X = CSng(Math.Abs(Math.Sin(RadAngle)) * Math.Cos(RadAnglePlan))
        Vector.Y = CSng(Math.Abs(Math.Sin(RadAngle)) * Math.Sin(RadAnglePlan))
        Vector.Z = CSng(Math.Cos(RadAngle))

        Vector.W = 1
        Return Vector

    End Function

    ''' <summary>
    ''' Each object is disposed only when present and is then set to Nothing, so a partly failed
    ''' Initialize can still be shut down.
    ''' </summary>
    Private Sub ShuddownShader()

        'release the matrix constant buffer
        If (ConstantMatrixBuffer IsNot Nothing) Then
            ConstantMatrixBuffer.Dispose()
            ConstantMatrixBuffer = Nothing
        End If

        'Release Layout
        If (Layout IsNot Nothing) Then
            Layout.Dispose()
            Layout = Nothing
        End If

        'Release Pixel Shader
        If (PixelShader IsNot Nothing) Then
            PixelShader.Dispose()
            PixelShader = Nothing
        End If

        'Release Vertex Shader
        If (VertexShader IsNot Nothing) Then
            VertexShader.Dispose()
            VertexShader = Nothing
        End If

        If (DomainShader IsNot Nothing) Then
            DomainShader.Dispose()
            DomainShader = Nothing
        End If
        If (HullShader IsNot Nothing) Then
            HullShader.Dispose()
            HullShader = Nothing
        End If

        'release the sampler state
        If (SampleState IsNot Nothing) Then
            SampleState.Dispose()
            SampleState = Nothing
        End If

        'release the texture resource
        If (Texture IsNot Nothing) Then
            Texture.Dispose()
            Texture = Nothing
        End If

        If (TextureNP IsNot Nothing) Then
            TextureNP.Dispose()
            TextureNP = Nothing
        End If


    End Sub

    ''' <summary>
    ''' Compiles and creates every GPU object for the pipeline chosen by UseTexture. Any exception
    ''' from compiling, creating or loading shows a message box and returns False.
    ''' </summary>
    Private Function InitializeShader(ByVal device As Device, context As DeviceContext, ByVal windowHandler As IntPtr, ByVal vsFileName As String, ByVal psFileName As String) As Boolean
        'compile shaders
        Try


            Dim ByteArray As Byte() = My.Resources.Shader
            Dim vertexShaderByteCode As CompilationResult = Nothing
            Dim pixelShaderByteCode As CompilationResult = Nothing

            If (UseTexture = False) Then
                ' The untextured shaders are compiled from the embedded resource, using entry
                ' points named inside it.
                vertexShaderByteCode = ShaderBytecode.Compile(ByteArray, "ColorVertexShader", "vs_5_0", ShaderFlags.None, EffectFlags.None)
                pixelShaderByteCode = ShaderBytecode.Compile(ByteArray, "ColorPixelShader", "ps_5_0", ShaderFlags.None, EffectFlags.None)
            Else
                vertexShaderByteCode = ShaderBytecode.CompileFromFile(vsFileName, "TextureVertexShader", "vs_5_0", ShaderFlags.None, EffectFlags.None, Nothing, Nothing)
                pixelShaderByteCode = ShaderBytecode.CompileFromFile(psFileName, "TexturePixelShader", "ps_5_0", ShaderFlags.None, EffectFlags.None, Nothing, Nothing)

            End If


            ' The domain and hull shaders always come from the embedded resource, on both paths.
            Dim domainShaderByteCode = ShaderBytecode.Compile(ByteArray, "DSMain", "ds_5_0", ShaderFlags.None, EffectFlags.None)
            Dim hullShaderByteCode = ShaderBytecode.Compile(ByteArray, "HSMain", "hs_5_0", ShaderFlags.None, EffectFlags.None)

            'create the shader object
            VertexShader = New VertexShader(device, vertexShaderByteCode)
            PixelShader = New PixelShader(device, pixelShaderByteCode)


            DomainShader = New DomainShader(device, domainShaderByteCode)
            HullShader = New HullShader(device, hullShaderByteCode)

            ' AppendAligned packs each element straight after the one before it, giving the
            ' 72-byte stride of Vertex. The order here must match the Vertex fields.
            Dim inputElements = New InputElement() {
                    New InputElement("POSITION", 0, DXGI.Format.R32G32B32_Float, 0, 0), '   | 3D position      |      12                 | R32G32B32_FLOAT |
                    New InputElement("NORMAL", 0, DXGI.Format.R32G32B32_Float, InputElement.AppendAligned, 0), '  | Normal vector    |      12                 | R32G32B32_FLOAT |
                    New InputElement("COLOR", 0, DXGI.Format.R32G32B32A32_Float, InputElement.AppendAligned, 0), '     | Diffuse color    |      16                 | R32G32B32A32_FLOAT |
                    New InputElement("TEXCOORD", 0, DXGI.Format.R32G32_Float, InputElement.AppendAligned, 0), '        | Texture 0 u,v |       8                 | R32G32_FLOAT |
                    New InputElement("TANGENT", 0, DXGI.Format.R32G32B32_Float, InputElement.AppendAligned, 0), '        | Tangent    |      12                 | R32G32B32_FLOAT  |
                    New InputElement("BINORMAL", 0, DXGI.Format.R32G32B32_Float, InputElement.AppendAligned, 0) '        | BiNormal    |      12                 | R32G32B32_FLOAT  |
                    }

            ' The layout is checked against the input signature of the vertex shader, so that
            ' shader must declare these semantics.
            Layout = New InputLayout(device, ShaderSignature.GetInputSignature(vertexShaderByteCode), inputElements)

            ' Release Compiled code
            vertexShaderByteCode.Dispose()
            pixelShaderByteCode.Dispose()
            domainShaderByteCode.Dispose()
            hullShaderByteCode.Dispose()

            'setup Description of the Dynamic Matrix Constant Buffer that is in the vertex shader
            Dim matrixBufferDesc As BufferDescription
            matrixBufferDesc = New BufferDescription()
            matrixBufferDesc.Usage = ResourceUsage.Dynamic
            matrixBufferDesc.SizeInBytes = Utilities.SizeOf(Of MatrixBuffer)()
            matrixBufferDesc.BindFlags = BindFlags.ConstantBuffer
            matrixBufferDesc.CpuAccessFlags = CpuAccessFlags.Write
            matrixBufferDesc.OptionFlags = ResourceOptionFlags.None
            matrixBufferDesc.StructureByteStride = 0

            'create the constant buffer pointer so we can access the vertex shader constant buffer from within this class
            ConstantMatrixBuffer = New Direct3D11.Buffer(device, matrixBufferDesc)
            ' Each case loads a color texture into Texture and a second texture into TextureNP,
            ' for slots 0 and 1.
            If Me.UseTexture Then
                Select Case Me.TextureIndex
                    Case 0
                        Me.Texture = LoadTextureFromFile(device, context, My.Resources.rusty_metal_grid_diff_2k)
                        Me.TextureNP = LoadTextureFromFile(device, context, My.Resources.rusty_metal_grid_nor_dx_2k)
                        Exit Select
                    Case 1
                        Me.Texture = LoadTextureFromFile(device, context, My.Resources.Stone_Texture_diff)
                        Me.TextureNP = LoadTextureFromFile(device, context, My.Resources.Stone_Texture_nor)
                        Exit Select
                    Case 2
                        Me.Texture = LoadTextureFromFile(device, context, My.Resources.rough_concrete_diff_2k)
                        Me.TextureNP = LoadTextureFromFile(device, context, My.Resources.rough_concrete_nor_dx_2k)
                        Exit Select
                    Case 3
                        Me.Texture = LoadTextureFromFile(device, context, My.Resources.metal_grate_rusty_diff_2k)
                        Me.TextureNP = LoadTextureFromFile(device, context, My.Resources.metal_grate_rusty_nor_dx_2k)
                        Exit Select
                    Case 4
                        Me.Texture = LoadTextureFromFile(device, context, My.Resources.rusty_metal_grid_diff_2k)
                        Me.TextureNP = LoadTextureFromFile(device, context, My.Resources.rusty_metal_grid_nor_dx_2k)
                        Exit Select
                End Select

                'create a texture sampler state description
                Dim samplerDesc As SamplerStateDescription = New SamplerStateDescription()
                ' Linear minification and magnification with point mip selection. Wrap addressing
                ' repeats the texture for coordinates outside 0 to 1.
                samplerDesc.Filter = Filter.MinMagLinearMipPoint
                samplerDesc.AddressU = TextureAddressMode.Wrap
                samplerDesc.AddressV = TextureAddressMode.Wrap
                samplerDesc.AddressW = TextureAddressMode.Wrap
                samplerDesc.MipLodBias = 0
                samplerDesc.MaximumAnisotropy = 1
                samplerDesc.ComparisonFunction = Comparison.Always
                samplerDesc.BorderColor = (New Color4(0, 0, 0, 0))
                samplerDesc.MinimumLod = 0
                ' A maximum LOD of 0 limits sampling to the top mip level, which is also the only
                ' level the textures are created with.
                samplerDesc.MaximumLod = 0

                'create the texture sampler state
                SampleState = New SamplerState(device, samplerDesc)
            End If

            Return True
        Catch ex As Exception

            Global.System.Windows.Forms.MessageBox.Show("Error initializing shader. Error is " & ex.Message)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' The extension test ignores case, so ".DDS" also goes to the DDS path. Every other extension
    ''' goes to the bitmap loader.
    ''' </summary>
    Private Function LoadTextureFromFile(Device As Device, context As DeviceContext, filename As String) As ShaderResourceView
        If (Global.System.IO.Path.GetExtension(filename).ToLower = ".dds") Then
            Dim isCubeMap As Boolean
            Return CreateTextureFromDDS(Device, context, Global.System.IO.File.ReadAllBytes(filename), isCubeMap)
        End If
        Return CreateTextureFromBitmap(Device, context, filename)
    End Function
    ''' <summary>
    ''' The Using block disposes the bitmap after upload, so the caller cannot use it afterwards.
    ''' </summary>
    Private Function LoadTextureFromFile(Device As Device, context As DeviceContext, bitmap As Drawing.Bitmap) As ShaderResourceView
        Using bitmap
            Return CreateTextureFromBitmap(Device, context, bitmap)
        End Using
    End Function
    Private Shared Function CreateTextureFromDDS(Device As Device, context As DeviceContext, data As Byte(), ByRef isCubeMap As Boolean) As ShaderResourceView

        Return Nothing
    End Function
    ''' <summary>
    ''' Uploads a single-level, non-multisampled texture and records its size in the shared
    ''' dimensions. Pixels are locked as Format32bppArgb, which GDI+ stores in memory as blue,
    ''' green, red, alpha bytes, matching B8G8R8A8_UNorm without any swizzling.
    ''' </summary>
    Private Shared Function CreateTextureFromBitmap(Device As Device, context As DeviceContext, filename As String) As ShaderResourceView

        Dim bitmap As Global.System.Drawing.Bitmap = New Global.System.Drawing.Bitmap(filename)
        Dim width As Integer = bitmap.Width
        Dim height As Integer = bitmap.Height

        textureDimX = width
        textureDimY = height

        Dim texture2DDescription = New Texture2DDescription() With {
                .MipLevels = 1,
                .Format = DXGI.Format.B8G8R8A8_UNorm,
                .Width = width, .Height = height,
                .ArraySize = 1,
                .BindFlags = BindFlags.ShaderResource,
                .Usage = ResourceUsage.Default,
                .SampleDescription = New DXGI.SampleDescription(1, 0)
            }

        Dim bitmapData As Global.System.Drawing.Imaging.BitmapData = bitmap.LockBits(New Global.System.Drawing.Rectangle(0, 0, bitmap.Width, bitmap.Height), Global.System.Drawing.Imaging.ImageLockMode.[ReadOnly], Global.System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        ' Passing the bitmap stride lets rows that carry padding still be read correctly.
        Dim dataRectangle As New DataRectangle(bitmapData.Scan0, bitmapData.Stride)
        Dim textureCube = New Texture2D(Device, texture2DDescription, New DataRectangle() {dataRectangle})

        ' The initial data is copied when the texture is created, so the bits can be unlocked
        ' straight away.
        bitmap.UnlockBits(bitmapData)

        Dim shaderResource As New ShaderResourceView(Device, textureCube)
        ' The view holds its own reference to the texture, so releasing this reference here leaves
        ' the view usable.
        textureCube.Dispose()

        Return shaderResource
    End Function

    ''' <summary>
    ''' Performs the same upload as the file overload but works on a bitmap the caller already
    ''' holds.
    ''' </summary>
    Private Shared Function CreateTextureFromBitmap(Device As Device, context As DeviceContext, bitmap As Drawing.Bitmap) As ShaderResourceView

        Dim width As Integer = bitmap.Width
        Dim height As Integer = bitmap.Height

        textureDimX = width
        textureDimY = height

        Dim texture2DDescription = New Texture2DDescription() With {
                .MipLevels = 1,
                .Format = DXGI.Format.B8G8R8A8_UNorm,
                .Width = width, .Height = height,
                .ArraySize = 1,
                .BindFlags = BindFlags.ShaderResource,
                .Usage = ResourceUsage.Default,
                .SampleDescription = New DXGI.SampleDescription(1, 0)
            }

        Dim bitmapData As Global.System.Drawing.Imaging.BitmapData = bitmap.LockBits(New Global.System.Drawing.Rectangle(0, 0, bitmap.Width, bitmap.Height), Global.System.Drawing.Imaging.ImageLockMode.[ReadOnly], Global.System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Dim dataRectangle As New DataRectangle(bitmapData.Scan0, bitmapData.Stride)
        Dim textureCube = New Texture2D(Device, texture2DDescription, New DataRectangle() {dataRectangle})

        bitmap.UnlockBits(bitmapData)

        Dim shaderResource As New ShaderResourceView(Device, textureCube)
        textureCube.Dispose()

        Return shaderResource
    End Function


    ''' <summary>
    ''' A shallow copy, so the clone shares the same shader, buffer and texture objects as the
    ''' original instead of owning new ones.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Return Me.MemberwiseClone()
    End Function

    ''' <summary>
    ''' Releases the same objects as Shuddown but leaves the fields set.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        m_VertexShader?.Dispose()
        m_PixelShader?.Dispose()
        m_DomainShader?.Dispose()
        m_HullShader?.Dispose()
        m_Layout?.Dispose()
        m_ConstantMatrixBuffer?.Dispose()
        m_SampleState?.Dispose()
        If (Not Texture Is Nothing) Then
            Texture.Dispose()
        End If
        If (Not TextureNP Is Nothing) Then
            TextureNP.Dispose()
        End If


    End Sub

End Class
