// Shader source of ColorNormalShader and TextureXShader (the resource My.Resources.Shader), HLSL, shader model 5.
// Each entry point is compiled on its own: ColorVertexShader vs_5_0, ColorPixelShader ps_5_0, TextureVertexShader
// vs_5_0, TexturePixelShader ps_5_0, HSMain hs_5_0, DSMain ds_5_0.
// Colour path: ColorVertexShader -> HSMain -> DSMain -> ColorPixelShader on 3-control-point patches.
// Texture path: TextureVertexShader -> TexturePixelShader on the caller's triangles (no hull or domain shader).
// Edge shading (settings2.w), lightDarkness and materialDiffuse are passed but not used here.

// The one constant buffer, slot 0, bound to the vertex, hull, domain and pixel shaders: MatrixBuffer, 336 bytes.
// The matrices come transposed, for the default column-major packing.
cbuffer MatrixBuffer : register(b0)
{
    float4 camera;                    // eye position
    float4 focus;                     // focus point
    matrix worldMatrix;
    matrix viewMatrix;
    matrix projectionMatrix;
    float4 settings;                  // x back-face colour, y specular light, z directional light (1 on, 0 off);
                                      // w back faces: 1 and 0 drawn, -1 not drawn
    float4 settings2;                 // x ambient factor (0 to 1), y specular power, z 1 when selected, w edge shading
    float4 backColor;                 // colour of back faces when settings.x is 1
    float4 specularLightDirection;    // towards the light; all 0 for a light at the eye
    float4 directionalLightDirection; // towards the light; all 0 for a light at the eye
    float4 lightDarkness;             // w screen near
    float4 materialDiffuse;           // x, y texture size, w screen depth
};

// Texture path: the diffuse map in t0, the normal map in t1, one sampler in s0.
Texture2D shaderTexture : register(t0);
Texture2D normalTexture : register(t1);
SamplerState sampleType : register(s0);

// The input layout: 72 bytes a vertex.
struct VertexInputType
{
    float3 position : POSITION;
    float3 normal : NORMAL;
    float4 color : COLOR;
    float2 tex : TEXCOORD0;
    float3 tangent : TANGENT;
    float3 binormal : BINORMAL;
};

// A control point of the colour path, in model coordinates.
struct HullInputType
{
    float3 position : POSITION;
    float3 normal : NORMAL;
    float4 color : COLOR;
};

struct ConstantOutputType
{
    float edges[3] : SV_TessFactor;
    float inside : SV_InsideTessFactor;
};

struct ColorPixelInputType
{
    float4 position : SV_POSITION;
    float3 normal : NORMAL;
    float4 color : COLOR;
    float3 worldPosition : TEXCOORD0;
};

struct TexturePixelInputType
{
    float4 position : SV_POSITION;
    float3 normal : NORMAL;
    float4 color : COLOR;
    float2 tex : TEXCOORD0;
    float3 tangent : TANGENT;
    float3 binormal : BINORMAL;
    float3 worldPosition : TEXCOORD1;
};

// Ambient, directional and specular light on a colour; back faces take the back-face colour or are not drawn.
float4 Shade(float4 color, float3 normal, float3 worldPosition, bool isFrontFace)
{
    if (!isFrontFace)
    {
        if (settings.w < 0)
        {
            discard;
        }
        if (settings.x > 0)
        {
            color = backColor;
        }
        normal = -normal;
    }
    normal = normalize(normal);
    float3 toEye = normalize(camera.xyz - worldPosition);
    float3 headLight = normalize(camera.xyz - focus.xyz);

    float diffuse = 1;
    if (settings.z > 0)
    {
        float3 toLight = directionalLightDirection.w > 0 ? normalize(directionalLightDirection.xyz) : headLight;
        diffuse = saturate(dot(normal, toLight));
    }
    float4 result = float4(color.rgb * (settings2.x + (1 - settings2.x) * diffuse), color.a);

    if (settings.y > 0)
    {
        float3 toLight = specularLightDirection.w > 0 ? normalize(specularLightDirection.xyz) : headLight;
        float3 halfway = normalize(toLight + toEye);
        result.rgb += pow(saturate(dot(normal, halfway)), settings2.y);
    }

    if (settings2.z > 0)
    {
        result.rgb = lerp(result.rgb, float3(1, 1, 0), 0.5);
    }
    return saturate(result);
}

HullInputType ColorVertexShader(VertexInputType input)
{
    HullInputType output;
    output.position = input.position;
    output.normal = input.normal;
    output.color = input.color;
    return output;
}

// One triangle a patch: every tessellation factor is 1.
ConstantOutputType ColorPatchConstantFunction(InputPatch<HullInputType, 3> inputPatch, uint patchId : SV_PrimitiveID)
{
    ConstantOutputType output;
    output.edges[0] = 1;
    output.edges[1] = 1;
    output.edges[2] = 1;
    output.inside = 1;
    return output;
}

[domain("tri")]
[partitioning("integer")]
[outputtopology("triangle_cw")]
[outputcontrolpoints(3)]
[patchconstantfunc("ColorPatchConstantFunction")]
HullInputType HSMain(InputPatch<HullInputType, 3> patch, uint pointId : SV_OutputControlPointID, uint patchId : SV_PrimitiveID)
{
    return patch[pointId];
}

[domain("tri")]
ColorPixelInputType DSMain(ConstantOutputType input, float3 uvwCoord : SV_DomainLocation, const OutputPatch<HullInputType, 3> patch)
{
    ColorPixelInputType output;
    float3 position = uvwCoord.x * patch[0].position + uvwCoord.y * patch[1].position + uvwCoord.z * patch[2].position;
    float3 normal = uvwCoord.x * patch[0].normal + uvwCoord.y * patch[1].normal + uvwCoord.z * patch[2].normal;
    float4 worldPosition = mul(float4(position, 1), worldMatrix);
    output.position = mul(mul(worldPosition, viewMatrix), projectionMatrix);
    output.normal = mul(normal, (float3x3)worldMatrix);
    output.color = uvwCoord.x * patch[0].color + uvwCoord.y * patch[1].color + uvwCoord.z * patch[2].color;
    output.worldPosition = worldPosition.xyz;
    return output;
}

float4 ColorPixelShader(ColorPixelInputType input, bool isFrontFace : SV_IsFrontFace) : SV_TARGET
{
    return Shade(input.color, input.normal, input.worldPosition, isFrontFace);
}

TexturePixelInputType TextureVertexShader(VertexInputType input)
{
    TexturePixelInputType output;
    float4 worldPosition = mul(float4(input.position, 1), worldMatrix);
    output.position = mul(mul(worldPosition, viewMatrix), projectionMatrix);
    output.normal = mul(input.normal, (float3x3)worldMatrix);
    output.color = input.color;
    output.tex = input.tex;
    output.tangent = mul(input.tangent, (float3x3)worldMatrix);
    output.binormal = mul(input.binormal, (float3x3)worldMatrix);
    output.worldPosition = worldPosition.xyz;
    return output;
}

// The diffuse map gives the colour; the normal map (x along the tangent, y the binormal, z the normal) the normal.
float4 TexturePixelShader(TexturePixelInputType input, bool isFrontFace : SV_IsFrontFace) : SV_TARGET
{
    float4 color = shaderTexture.Sample(sampleType, input.tex);
    float3 bump = normalTexture.Sample(sampleType, input.tex).xyz * 2 - 1;
    float3 normal = bump.x * normalize(input.tangent) + bump.y * normalize(input.binormal) + bump.z * normalize(input.normal);
    return Shade(color, normal, input.worldPosition, isFrontFace);
}
