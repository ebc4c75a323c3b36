Imports SharpDX
Imports Xunit
Imports ZENLELIX.ZenvoTia.DX11.Graphics

Public Class ShaderTests

    ''' <summary>A 3D view of the stand-in renderer with its camera at (10, 0, 0) looking at the origin.</summary>
    Private Shared Function NewGraphics(window As Control) As ZENLELIX.ZenvoTia.DX11.Graphics.Graphics
        Dim sys As New ZENLELIX.ZenvoTia.DX11.System.System
        Assert.True(sys.InitializeConfiguration("Dx view", 200, 100))
        sys.InitializeWindows(window)
        Assert.True(sys.InitializeGraphics(window))
        sys.Graphics.InitializeCamera(10, 0, 0, 0, 0, 0)
        Return sys.Graphics
    End Function

    ''' <summary>
    ''' There is no Direct3D compiler here, so Initialize takes its error path: a message and False. It has still
    ''' kept the renderer's graphics, whose lighting the shader settings then read, clamping them in place.
    ''' </summary>
    <Fact>
    Public Sub ColorNormalShaderInitializeFailsWithAMessageAndKeepsTheGraphics()
        Using window As New Control, closer As New MessageBoxCloser
            Dim gr = NewGraphics(window)
            gr.AmbientFactor = 2.5F
            gr.SpecularPower = -5
            gr.SpecularLightPlan = 90
            gr.BackFaceRendering = False
            Dim shader As New ColorNormalShader
            Assert.False(shader.Initialize(Nothing, window.Handle, gr))
            Assert.Equal(1, closer.Count)

            Dim settings, settings2, backColor, specular, directional As Vector4
            Assert.True(shader.GetShadderSettings(True, settings, settings2, backColor, specular, directional))
            Assert.Equal(-1.0F, settings.W)
            Assert.Equal(New Vector4(1, 1, 1, 0), settings2)
            Assert.Equal(1.0F, gr.AmbientFactor)
            Assert.Equal(1.0F, gr.SpecularPower)
            ' The eye lies along +X at elevation 90 degrees from Z; turned 90 degrees in plan the light points along +Y.
            Assert.Equal(0.0F, specular.X, 5)
            Assert.Equal(1.0F, specular.Y, 5)
            Assert.Equal(0.0F, specular.Z, 5)
            Assert.Equal(New Vector4(0, 0, 0, 0), directional)
            Assert.False(shader.Render(Nothing, 3, Matrix.Identity, Matrix.Identity, Matrix.Identity, Vector4.Zero, Vector4.Zero, False, True))
        End Using
    End Sub

    ''' <summary>The textured shader's Initialize on the stand-in takes the same error path; its directional light turns too.</summary>
    <Fact>
    Public Sub TextureXShaderInitializeFailsWithAMessageAndKeepsTheGraphics()
        Using window As New Control, closer As New MessageBoxCloser
            Dim gr = NewGraphics(window)
            gr.DirectionalLightPlan = 180
            Dim shader As New TextureXShader With {.UseTexture = True}
            Assert.False(shader.Initialize(Nothing, window.Handle, gr))
            Assert.Equal(1, closer.Count)

            Dim settings, settings2, backColor, specular, directional As Vector4
            Assert.True(shader.GetShadderSettings(False, settings, settings2, backColor, specular, directional))
            Assert.Equal(0.0F, settings.W)
            Assert.Equal(-1.0F, directional.X, 5)
            Assert.Equal(0.0F, directional.Y, 5)
            Assert.Equal(0.0F, directional.Z, 5)
        End Using
    End Sub

    ''' <summary>After a failed Initialize and a Shuddown, the textured shader's Dispose releases what is left and throws nothing.</summary>
    <Fact>
    Public Sub TextureXShaderDisposesAfterAFailedInitialize()
        Using window As New Control, closer As New MessageBoxCloser
            Dim shader As New TextureXShader With {.UseTexture = True}
            Assert.False(shader.Initialize(Nothing, window.Handle, NewGraphics(window)))
            shader.Shuddown()
            shader.Dispose()
        End Using
    End Sub

    ''' <summary>The shader source that both shaders compile (resource Shader) holds each entry point that they compile from it.</summary>
    <Fact>
    Public Sub TheShaderSourceHoldsTheEntryPointsThatTheShadersCompile()
        Dim resources As New Global.System.Resources.ResourceManager("ZENLELIX.ZenvoTia.Resources", GetType(ColorNormalShader).Assembly)
        Dim source = Global.System.Text.Encoding.ASCII.GetString(CType(resources.GetObject("Shader"), Byte()))
        For Each entryPoint In {"ColorVertexShader", "ColorPixelShader", "TextureVertexShader", "TexturePixelShader", "HSMain", "DSMain"}
            Assert.Matches("\w+ " & entryPoint & "\(", source)
        Next
    End Sub

End Class
