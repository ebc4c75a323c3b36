' Hosts a dialog where the user picks a foundation template, edits its properties in a property
' grid, and sees the result both as a DirectX 3D scene in picMain and as a 2D image in piMain.
' Load builds the 3D toolbar, engine and shaders, then requires a template, either passed in or
' chosen in a selection dialog, and calls ShowSelectedModel. That call regenerates SapModel from
' BridgePierData and rebuilds the scene and the grid. The scene is either shaded triangles grouped
' by tag or wireframe edges, frame lines and translucent area fills, plus colored global axes and
' labels, and a view-basis and perspective routine fits the camera to the model bounds. Mouse and
' toolbar events go to the engine, with the toolbar's mode held in CurrentMouseMode, a resize
' state that holds off painting during a drag-resize, and System3D tested for Nothing before use.
Imports System.Math
Imports SharpDX
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Gr2D
Imports ZENLELIX.NAUtil.Gr3D
Imports ZENLELIX.NAUtil.Common
Imports ZENLELIX.ZenvoTia.DX11

Public Class TemplatePropertiesForm
    ''' <summary>
    ''' Tracks window resizing: None until the form is first shown, Busy during a user drag-resize,
    ''' Ready otherwise; picMain_Paint and Me_SizeChanged read it.
    ''' </summary>
    Private Enum ResizeState
        None
        Ready
        Busy
    End Enum

    ''' <summary>
    ''' When True, InitializeView3DViewFromModel adds a ground plane under the model and tells the
    ''' graphics layer to draw it; it starts False.
    ''' </summary>
    Dim mShowFloor As Boolean = False
    ''' <summary>
    ''' System3D is set to Nothing when any step of InitializeView3DSystem fails, and the handlers
    ''' test for that before forwarding events; View3Dhandler keeps the picture box handle that
    ''' every shader initializer receives.
    ''' </summary>
    Private System3D As ZENLELIX.ZenvoTia.DX11.System.System, View3Dhandler As IntPtr
    ''' <summary>
    ''' Camera state passed to InitializeCamera when the scene is rebuilt; it is either derived from
    ''' the model bounds or read back from the live camera so that a rebuild keeps the user's view.
    ''' </summary>
    Private FocusPosition As Vector3, EyePosition As Vector3, ScreenNear As Single, ScreenDepth As Single, ZoomFactor As Single
    Private AxesLength As Double, AxesLabelHeight As Double
    ''' <summary>
    ''' Gates the fitted projection setup that runs after a view reset.
    ''' </summary>
    Private UseProjection As Boolean = True
    ''' <summary>
    ''' Tolerance used by GetCameraDistance to detect a flat box axis and by GetViewDirection to
    ''' detect a near-zero cross product.
    ''' </summary>
    Private tol As Double = 0.0001
    ''' <summary>
    ''' Set while Shift is held; picMain_MouseDown uses it to pick rotation instead of pan for the
    ''' middle button.
    ''' </summary>
    Private ShiftKeyPressed As Boolean = False
    ''' <summary>
    ''' Mouse mode chosen on the toolbar; it is handed back to the engine on every button release,
    ''' so a middle-button override lasts only for one drag.
    ''' </summary>
    Private CurrentMouseMode As String = "DynamicRotation"
    Public ZenleLixCallback As ZenleLixExternalEntity.iCallback
    Public ZenleLixSapModel As BelvoTec.cSapModel
    ''' <summary>
    ''' Starts at None so that SizeChanged events raised while the form is loading do not trigger a
    ''' refresh before the scene exists.
    ''' </summary>
    Private mResizing As ResizeState = ResizeState.None
    ''' <summary>
    ''' BridgePierData is the template model being edited; SapModel is the mesh that
    ''' UpdateModel3DView regenerates from it and that the line and area builders read.
    ''' </summary>
    Public BridgePierData As BridgePierFrame, SapModel As cSapModel
    Public EnableChanges As Boolean = True

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeView3DSystem()
        ' Sizes the drawing surface to 80% of the primary screen's working area, inset 10% on each
        ' side; a 1920 by 1040 work area gives a 1536 by 832 box at (192, 104). The engine
        ' configuration below is created with this size, so it has to be set first.
        Me.picMain.Width = 0.8 * Screen.PrimaryScreen.WorkingArea.Width
        Me.picMain.Height = 0.8 * Screen.PrimaryScreen.WorkingArea.Height
        Me.picMain.Left = 0.1 * Screen.PrimaryScreen.WorkingArea.Width
        Me.picMain.Top = 0.1 * Screen.PrimaryScreen.WorkingArea.Height
        Dim result As Boolean = False
        ' Each step runs only if the one before it reported success, and an exception anywhere
        ' counts as a failed step.
        Try
            View3Dhandler = Me.picMain.Handle
            System3D = New ZENLELIX.ZenvoTia.DX11.System.System
            result = System3D.InitializeConfiguration("Dx view", Me.picMain.Width, Me.picMain.Height)
            If result Then
                System3D.InitializeWindows(Me.picMain)
            End If
            If result Then
                result = System3D.InitializeInput()
            End If
            If result Then
                result = System3D.InitializeGraphics(Me.picMain, New String() {})
            End If
        Catch ex As Exception
            result = False
        End Try
        ' Clearing System3D is the failure signal; later code tests it for Nothing instead of
        ' keeping a separate flag.
        If Not result Then
            System3D = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Builds the graphics pipeline once the engine exists: device, lights, shaders and a render
    ''' texture sized to the configured window, then camera up vector, perspective, mouse mode and
    ''' walk step, and finally starts the engine on picMain. Each shader initializer receives the
    ''' picture box handle captured earlier.
    ''' </summary>
    Private Sub InitializeView3DWorld()
        If System3D Is Nothing Then
            Exit Sub
        End If
        Dim gr As Graphics.Graphics = Me.System3D.Graphics
        gr.Clear()
        gr.InitializeD3D(System3D.Configuration, View3Dhandler, New String() {})
        gr.InitializeLightShader(View3Dhandler)
        gr.InitializeLight()
        gr.InitializeSpotLightShader(View3Dhandler)
        gr.InitializeSpotLight()
        gr.InitializeColorShader(View3Dhandler)
        gr.InitializeTextureShader(View3Dhandler)
        gr.InitializeReflectionShader(View3Dhandler)
        gr.InitializeRenderTexture(View3Dhandler, System3D.Configuration.Width, System3D.Configuration.Height)
        gr.InitializeDepthShader(View3Dhandler)
        gr.InitializeShadowShader(View3Dhandler)
        ' Z is up for this camera, matching the floor normal and the Z axis drawn by
        ' RenderGlobalAxes.
        gr.Camera.UpX = 0
        gr.Camera.UpY = 0
        gr.Camera.UpZ = 1
        System3D.OrthoView = 0
        System3D.SetPerspective(True)
        System3D.CurrentMouseMode = "DynamicRotation"
        System3D.FixedMouseMode = True
        gr = Nothing
        ' The walk step is a tenth of the template length factor for the database length unit, so
        ' the distance moved per step follows the model's units.
        Dim FactorLen As Double = cUnits.Factor.TemplateLengths(xApp.ObjectModel.DatabaseUnits.Length) / 10
        System3D.SetWalkStep(FactorLen)
        System3D.Run(picMain, New String() {})
    End Sub

    ''' <summary>
    ''' Derives the camera from the model bounds: passes 0.15 per axis to ExpandShrink, lets the
    ''' shared view setting compute eye and focus from them, then mirrors the eye in X and halves
    ''' its Y. Near plane, depth and zoom all scale with the eye-to-focus distance; a distance of
    ''' 200 gives 2, 2000 and 2.
    ''' </summary>
    Private Sub InitializeView3DEyeFocus(inBounds As sBounds3D)
        inBounds.ExpandShrink(0.15, 0.15, 0.15, False)
        xApp.DisplaySettings.ViewSetting.SetView(inBounds)
        FocusPosition = New Vector3(xApp.DisplaySettings.ViewSetting.Focus.X, xApp.DisplaySettings.ViewSetting.Focus.Y, xApp.DisplaySettings.ViewSetting.Focus.Z)
        EyePosition = New Vector3(-xApp.DisplaySettings.ViewSetting.Eye.X, xApp.DisplaySettings.ViewSetting.Eye.Y / 2, xApp.DisplaySettings.ViewSetting.Eye.Z)
        Dim fDist As Double = (EyePosition - FocusPosition).Length
        System3D.SetScreenNear(fDist * 0.01)
        System3D.SetScreendepth(fDist * 10.0)
        System3D.SetZoomFactor(fDist * 0.01)
    End Sub

    ''' <summary>
    ''' Used when the scene is rebuilt without a reset: reads the live camera position, focus and
    ''' projection values, so the rebuilt scene keeps the user's current view.
    ''' </summary>
    Private Sub InitializeView3DEyeFocus()
        EyePosition = System3D.Graphics.Camera.GetPosition
        FocusPosition = System3D.Graphics.Camera.GetFocus
        ScreenNear = System3D.Configuration.ScreenNear
        ScreenDepth = System3D.Configuration.ScreenDepth
        ZoomFactor = System3D.ZoomFactor
    End Sub

    ''' <summary>
    ''' Rebuilds the whole 3D scene from BridgePierData and SapModel. With no model it clears,
    ''' renders one blank frame and disables the engine. Otherwise it re-enables the engine, makes
    ''' solid textures, sets the camera, uploads extruded solids or wireframe geometry, the optional
    ''' floor and the axes, then either fits and resets the view or triggers a redraw.
    ''' </summary>
    Private Sub InitializeView3DViewFromModel(resetEyeFocus As Boolean)
        If System3D Is Nothing Then
            Exit Sub
        End If
        If BridgePierData Is Nothing Then
            System3D.Graphics.Clear()
            System3D.RenderFrameBlank()
            System3D.Enabled = False
            Exit Sub
        End If
        If Not System3D.Enabled Then
            System3D.Enabled = True
        End If
        ' Textures are plain 32 by 32 fills: the first three use the user's column, footing and
        ' pile colors, in the slot order of GetModelData, the fourth a fixed color for lines, and
        ' the fifth a fixed color for fills and floor.
        Dim ColorInt As Integer = 32
        Dim imageBitmap1 As Drawing.Bitmap = GetImageWithFillColor1(ColorModule.ColorToRGB(xApp.DisplayOptions.Columns), ColorInt)
        Dim imageBitmap2 As Drawing.Bitmap = GetImageWithFillColor1(ColorModule.ColorToRGB(xApp.DisplayOptions.Footings), ColorInt)
        Dim imageBitmap3 As Drawing.Bitmap = GetImageWithFillColor1(ColorModule.ColorToRGB(xApp.DisplayOptions.Piles), ColorInt)
        Dim imageBitmap4 As Drawing.Bitmap = GetImageWithFillColor1(RGB(119, 136, 153), ColorInt)
        Dim imageBitmap5 As Drawing.Bitmap = GetImageWithFillColor1(RGB(240, 240, 240), ColorInt)
        ' The bounds feed both the reset camera and the floor size.
        Dim tBounds As sBounds3D = BridgePierData.ComputeBounds
        tBounds.ComputeSize()
        Dim gr As Graphics.Graphics = System3D.Graphics
        gr.Clear()
        ' A reset recomputes eye and focus from the bounds; otherwise the current camera is
        ' reused, so editing a property does not move the view.
        If resetEyeFocus Then
            InitializeView3DEyeFocus(tBounds)
        Else
            InitializeView3DEyeFocus()
        End If
        gr.InitializeCamera(EyePosition.X, EyePosition.Y, EyePosition.Z, FocusPosition.X, FocusPosition.Y, FocusPosition.Z)
        ' Extruded mode uploads one shaded triangle model per non-empty group; a Nothing slot
        ' means no entity carried that tag and is skipped.
        If xApp.DisplayOptions.Extruded Then
            Dim allArr As List(Of Graphics.Model.ModelFormat()) = GetModelData()
            If allArr(0) IsNot Nothing Then
                gr.InitializeOneModel(allArr(0), True, imageBitmap1)
            End If
            If allArr(1) IsNot Nothing Then
                gr.InitializeOneModel(allArr(1), True, imageBitmap2)
            End If
            If allArr(2) IsNot Nothing Then
                gr.InitializeOneModel(allArr(2), True, imageBitmap3)
            End If
        Else
            Dim allLinesToDraw As List(Of Graphics.Lines.ModelFormat()) = GetModelLines()
            For i As Integer = 0 To (allLinesToDraw.Count - 1)
                gr.InitializeLines(allLinesToDraw(i), imageBitmap4)
            Next
            Dim allFramesToDraw As List(Of Graphics.Lines.ModelFormat()) = GetModelFrameLines()
            For i As Integer = 0 To (allFramesToDraw.Count - 1)
                gr.InitializeFrameLines(allFramesToDraw(i), imageBitmap4)
            Next
            Dim allUnshadedAreasToDraw As List(Of Graphics.UnShaddedAreas.ModelFormat()) = GetModelAreasUnshaded()
            For i As Integer = 0 To (allUnshadedAreasToDraw.Count - 1)
                gr.InitializeUnShaddedAreas(allUnshadedAreasToDraw(i), imageBitmap5)
            Next
        End If
        ' The floor flag is pushed before the floor model, so the graphics layer knows whether to
        ' draw it.
        gr.DoNotShowFloor = Not mShowFloor
        If mShowFloor Then
            Dim floorArr As Graphics.Model.ModelFormat() = GetModelFloor(tBounds)
            gr.InitializeFloorModel(floorArr, imageBitmap5)
        End If
        gr = Nothing
        ' Axis length follows the database length unit: Inch and Centimeter get 100 times the
        ' length factor, while Millimeter, Meter and Foot get 2.5 times. Any other unit leaves the
        ' previous AxesLength in place.
        Select Case xApp.WorkUnits.DBLengthUnit
            Case eLengthUnitType.Inch, eLengthUnitType.zCentimeter
                AxesLength = 100 * xApp.GetLengthFactor()
            Case eLengthUnitType.Millimeter, eLengthUnitType.Meter, eLengthUnitType.Foot
                AxesLength = 2.5 * xApp.GetLengthFactor()
        End Select
        AxesLabelHeight = 1.2
        RenderGlobalAxes()
        RenderGlobalAxesLabel()
        ' On reset, the fitted projection uses a 30 degree aperture, plan angle -35 and elevation
        ' 45 degrees around the bounds, then ToolReset is clicked so the engine restores its full
        ' view. Without a reset, a synthetic mouse move renders the updated scene.
        If resetEyeFocus Then
            If UseProjection Then
                SetProjectionMatrixParameters(30, -35, 45, tBounds.MinX, tBounds.MaxX, tBounds.MinY, tBounds.MaxY, tBounds.MinZ, tBounds.MaxZ, 0, 0, 1)
            End If
            ToolReset.PerformClick()
        Else
            picMain_Refresh_Move()
        End If
    End Sub

    ''' <summary>
    ''' Vertex staging record with homogeneous position, normal, color and texture coordinates;
    ''' GetModelFloor copies position xyz, normal and texture into the engine's model format and
    ''' drops W and color.
    ''' </summary>
    Public Structure Data3D
        Public pos As Vector4
        Public norm As Vector3
        Public color As Vector4
        Public tex As Vector2
    End Structure

    ''' <summary>
    ''' Splits BridgePierData's triangle entities by DisplayTag into three slots in fixed order: 0
    ''' for COLUMN, 1 for FOOTING, 2 for PILE. Nothing items and any other tag are dropped. A slot
    ''' stays Nothing when its group is empty, which the caller tests before uploading.
    ''' </summary>
    Private Function GetModelData() As List(Of Graphics.Model.ModelFormat())
        Dim allModelFormats As New List(Of Graphics.Model.ModelFormat())
        allModelFormats.Add(Nothing)
        allModelFormats.Add(Nothing)
        allModelFormats.Add(Nothing)
        Dim myGMEnts As cGMEntities = BridgePierData.GetTriangles(xApp.DisplaySettings)
        Dim colGMEnts, ftgGMEnts, pileGMEnts As New cGMEntities
        For i As Integer = 0 To myGMEnts.Items.Count - 1
            If myGMEnts.Item(i) IsNot Nothing Then
                Select Case myGMEnts(i).DisplayTag
                    Case "COLUMN"
                        colGMEnts.Add(myGMEnts(i))
                    Case "FOOTING"
                        ftgGMEnts.Add(myGMEnts(i))
                    Case "PILE"
                        pileGMEnts.Add(myGMEnts(i))
                End Select
            End If
        Next
        If colGMEnts.Count > 0 Then
            allModelFormats(0) = GMtoMF(colGMEnts)
        End If
        If ftgGMEnts.Count > 0 Then
            allModelFormats(1) = GMtoMF(ftgGMEnts)
        End If
        If pileGMEnts.Count > 0 Then
            allModelFormats(2) = GMtoMF(pileGMEnts)
        End If
        Return allModelFormats
    End Function

    ''' <summary>
    ''' Converts entities into a flat vertex array, three vertices per triangle, skipping entities
    ''' that are not cGMTriangle.
    ''' </summary>
    Private Function GMtoMF(myGMEnts As cGMEntities) As Graphics.Model.ModelFormat()
        Dim myCount As Integer = myGMEnts.Items.Count
        ' Sized as if every entity were a triangle; four entities give 12 slots, 0 to 11.
        Dim myModelFormats As Graphics.Model.ModelFormat() = New Graphics.Model.ModelFormat(myCount * 3 - 1) {}
        Dim j As Integer = (-1)
        For geI As Integer = 0 To (myCount - 1) Step 1
            ' Vertices are written in the order Pt3, Pt2, Pt1, reversing the entity's own winding,
            ' each with its own normal. Texture coordinates (0,0), (1,0) and (0,1) each map one
            ' corner of the solid texture.
            If TypeOf myGMEnts(geI) Is cGMTriangle Then
                Dim tempGMTriangle As cGMTriangle = CType(myGMEnts(geI), cGMTriangle)
                j += 1
                With myModelFormats(j)
                    .x = tempGMTriangle.Pt3.X
                    .y = tempGMTriangle.Pt3.Y
                    .z = tempGMTriangle.Pt3.Z
                    .nx = tempGMTriangle.N3.X
                    .ny = tempGMTriangle.N3.Y
                    .nz = tempGMTriangle.N3.Z
                    .tu = 0
                    .tv = 0
                End With
                j += 1
                With myModelFormats(j)
                    .x = tempGMTriangle.Pt2.X
                    .y = tempGMTriangle.Pt2.Y
                    .z = tempGMTriangle.Pt2.Z
                    .nx = tempGMTriangle.N2.X
                    .ny = tempGMTriangle.N2.Y
                    .nz = tempGMTriangle.N2.Z
                    .tu = 1
                    .tv = 0
                End With
                j += 1
                With myModelFormats(j)
                    .x = tempGMTriangle.Pt1.X
                    .y = tempGMTriangle.Pt1.Y
                    .z = tempGMTriangle.Pt1.Z
                    .nx = tempGMTriangle.N1.X
                    .ny = tempGMTriangle.N1.Y
                    .nz = tempGMTriangle.N1.Z
                    .tu = 0
                    .tv = 1
                End With
            End If
        Next
        ' Trims the slots left unfilled: if three of four entities were triangles, j ends at 8 and
        ' the array shrinks to 9 vertices. The trim runs only when at least one triangle was
        ' written.
        If (j > -1) Then
            ReDim Preserve myModelFormats(j)
        End If
        Return myModelFormats
    End Function

    ''' <summary>
    ''' Makes one two-point line for each non-null frame member of SapModel, from (X1,Y1,Z1) to
    ''' (X2,Y2,Z2), colored by its material usage at full opacity.
    ''' </summary>
    Private Function GetModelFrameLines() As List(Of Graphics.Lines.ModelFormat())
        Dim allLinesToDraw As New List(Of Graphics.Lines.ModelFormat())
        For iSap As Integer = 0 To (SapModel.Frames.Count - 1)
            If SapModel.Frames(iSap) IsNot Nothing Then
                Dim FrameObj As cSAPFrame = SapModel.Frames(iSap)
                Dim linecolor As Color4 = xApp.DisplayOptions.GetColorOf(FrameObj.FrameProp.MatUsage, 1.0)
                Dim frameLine As Graphics.Lines.ModelFormat()
                frameLine = New Graphics.Lines.ModelFormat(2) {}
                frameLine(0) = New Graphics.Lines.ModelFormat
                With frameLine(0)
                    .x = FrameObj.X1
                    .y = FrameObj.Y1
                    .z = FrameObj.Z1
                    .clr = linecolor
                End With
                frameLine(1) = New Graphics.Lines.ModelFormat
                With frameLine(1)
                    .x = FrameObj.X2
                    .y = FrameObj.Y2
                    .z = FrameObj.Z2
                    .clr = linecolor
                End With
                allLinesToDraw.Add(frameLine)
            End If
        Next
        Return allLinesToDraw
    End Function

    ''' <summary>
    ''' Builds translucent fills for each non-null area, colored by material usage at opacity 0.5,
    ''' as two vertex arrays per area taken from its points 1 to 4.
    ''' </summary>
    Private Function GetModelAreasUnshaded() As List(Of Graphics.UnShaddedAreas.ModelFormat())
        Dim allUnShadedAreas As New List(Of Graphics.UnShaddedAreas.ModelFormat())
        For iSap As Integer = 0 To (SapModel.Areas.Count - 1)
            If SapModel.Areas(iSap) IsNot Nothing Then
                Dim myArea As cSapArea = SapModel.Areas(iSap)
                Dim linecolor As Color4 = xApp.DisplayOptions.GetColorOf(myArea.MatUsage, 0.5)
                Dim EdgeGM As Graphics.UnShaddedAreas.ModelFormat() = New Graphics.UnShaddedAreas.ModelFormat(-1) {}
                Dim SurfaceMF As Graphics.UnShaddedAreas.ModelFormat() = New Graphics.UnShaddedAreas.ModelFormat(-1) {}
                ' Points are read from index 1 upward, so index 0 of Points is not read here.
                For vertexID As Integer = 1 To (myArea.Points.Count - 1)
                    Dim aPt As sPoint3D = myArea.Points(vertexID)
                    Dim vec3 As Graphics.UnShaddedAreas.ModelFormat
                    vec3 = New Graphics.UnShaddedAreas.ModelFormat
                    With vec3
                        .x = aPt.X
                        .y = aPt.Y
                        .z = aPt.Z
                        .clr = linecolor
                    End With
                    ' Points 1 and 3 go into both arrays, point 2 only into the first and point 4
                    ' only into the second, so quad 1-2-3-4 becomes triangles (1,2,3) and (1,3,4),
                    ' split along the 1-3 diagonal. Points after 4 are ignored, and a three-point
                    ' area yields one full triangle plus a two-vertex second array.
                    If (vertexID = 1 Or vertexID = 3) Then
                        ' ReDim Preserve to Count grows the array by one; starting from an empty
                        ' array declared with upper bound -1, the new slot is Count - 1.
                        ReDim Preserve EdgeGM(EdgeGM.Count)
                        EdgeGM(EdgeGM.Count - 1) = vec3
                        ReDim Preserve SurfaceMF(SurfaceMF.Count)
                        SurfaceMF(SurfaceMF.Count - 1) = vec3
                    ElseIf (vertexID = 2) Then
                        ReDim Preserve EdgeGM(EdgeGM.Count)
                        EdgeGM(EdgeGM.Count - 1) = vec3
                    ElseIf (vertexID = 4) Then
                        ReDim Preserve SurfaceMF(SurfaceMF.Count)
                        SurfaceMF(SurfaceMF.Count - 1) = vec3
                    End If
                Next
                ' Both arrays are added for every area, so the list holds one pair per area in
                ' area order.
                allUnShadedAreas.Add(EdgeGM)
                allUnShadedAreas.Add(SurfaceMF)
            End If
        Next
        Return allUnShadedAreas
    End Function

    ''' <summary>
    ''' Makes one line per polygon edge of each non-null area, including the closing edge back to
    ''' the first point, colored by material usage at full opacity.
    ''' </summary>
    Private Function GetModelLines() As List(Of Graphics.Lines.ModelFormat())
        Dim allLinesToDraw As New List(Of Graphics.Lines.ModelFormat())
        For iSap As Integer = 0 To (SapModel.Areas.Count - 1)
            If SapModel.Areas(iSap) IsNot Nothing Then
                Dim myArea As cSapArea = SapModel.Areas(iSap)
                Dim linecolor As Color4 = xApp.DisplayOptions.GetColorOf(myArea.MatUsage, 1.0)
                For vertexID As Integer = 1 To (myArea.Points.Count - 1)
                    ' Wraps to the first point: with points at indices 1 to 4 (Count 5), vertex 2
                    ' pairs with 3, and vertex 4 pairs with (4 Mod 4) + 1 = 1.
                    Dim nextVertexID As Integer = (vertexID Mod (myArea.Points.Count - 1)) + 1
                    Dim aPt As sPoint3D, nextPt As sPoint3D
                    aPt = myArea.Points(vertexID)
                    nextPt = myArea.Points(nextVertexID)
                    Dim edgeLine As Graphics.Lines.ModelFormat()
                    edgeLine = New Graphics.Lines.ModelFormat(2) {}
                    Dim vec3 As Graphics.Lines.ModelFormat
                    vec3 = New Graphics.Lines.ModelFormat
                    With vec3
                        .x = aPt.X
                        .y = aPt.Y
                        .z = aPt.Z
                        .clr = linecolor
                    End With
                    edgeLine(0) = vec3
                    vec3 = New Graphics.Lines.ModelFormat
                    With vec3
                        .x = nextPt.X
                        .y = nextPt.Y
                        .z = nextPt.Z
                        .clr = linecolor
                    End With
                    edgeLine(1) = vec3
                    allLinesToDraw.Add(edgeLine)
                Next
            End If
        Next
        Return allLinesToDraw
    End Function

    ''' <summary>
    ''' Converts the floor vertices from GetVerticesForFloor into the engine's model format, one
    ''' record per vertex.
    ''' </summary>
    Private Function GetModelFloor(tB As sBounds3D) As Graphics.Model.ModelFormat()
        Dim alltriangles As List(Of Data3D) = New List(Of Data3D)
        Dim tmp As Data3D() = GetVerticesForFloor(tB)
        ' Upper bound plus one is the element count, so every vertex is copied.
        For i As Integer = 0 To (UBound(tmp, 1) + 1 - 1) Step 1
            alltriangles.Add(tmp(i))
        Next
        Dim allModelFormats As Graphics.Model.ModelFormat() = New Graphics.Model.ModelFormat((alltriangles.Count - 1)) {}
        For i As Integer = 0 To (alltriangles.Count - 1) Step 1
            With allModelFormats(i)
                .x = alltriangles(i).pos.X
                .y = alltriangles(i).pos.Y
                .z = alltriangles(i).pos.Z
                .nx = alltriangles(i).norm.X
                .ny = alltriangles(i).norm.Y
                .nz = alltriangles(i).norm.Z
                .tu = alltriangles(i).tex.X
                .tv = alltriangles(i).tex.Y
            End With
        Next
        Return allModelFormats
    End Function

    ''' <summary>
    ''' Defines a flat floor at the model's lowest Z as two triangles facing +Z, in a dark gray,
    ''' extending past the model by the same margin on X and Y.
    ''' </summary>
    Private Function GetVerticesForFloor(tB As sBounds3D) As Data3D()
        Dim triangles As Data3D()

        Dim DeltaX As Double = 1
        Dim Dimension As Integer = -1
        Dim Normal As Vector3 = New Vector3(0, 0, 1)
        Normal.Normalize()
        Dim Color As Vector4 = New Vector4(0.25, 0.25, 0.25, 1)

        Dim XMinP, XMaxP, YMinP, YMaxP, ZP As Double

        ' Each span is raised to at least 1 and the smaller is then raised to the larger. For X 0
        ' to 10 and Y 0 to 4, both margins become 10, so the floor runs from X -10 to 20 and Y -10
        ' to 14.
        Dim DeltaXP, DeltaYP As Double
        DeltaXP = System.Math.Max(Abs(tB.MaxX - tB.MinX), 1.0)
        DeltaYP = System.Math.Max(Abs(tB.MaxY - tB.MinY), 1.0)
        If DeltaXP > DeltaYP Then
            DeltaYP = DeltaXP
        Else
            DeltaXP = DeltaYP
        End If

        XMinP = tB.MinX - DeltaXP
        XMaxP = tB.MaxX + DeltaXP
        YMinP = tB.MinY - DeltaYP
        YMaxP = tB.MaxY + DeltaYP
        ZP = tB.MinZ

        ' Six vertices: triangle (min,min), (max,min), (max,max) and triangle (min,min),
        ' (max,max), (min,max), both counter-clockwise seen from +Z. Texture coordinates are world
        ' X and Y divided by DeltaX, which is 1, so the texture repeats once per length unit.
        Dimension += 1 : triangles(Dimension).pos = New Vector4(XMinP, YMinP, ZP, 0.0) : triangles(Dimension).norm = New Vector3(Normal.X, Normal.Y, Normal.Z) : triangles(Dimension).color = Color : triangles(Dimension).tex = New Vector2(triangles(Dimension).pos.X / DeltaX, triangles(Dimension).pos.Y / DeltaX)
        Dimension += 1 : triangles(Dimension).pos = New Vector4(XMaxP, YMinP, ZP, 0.0) : triangles(Dimension).norm = New Vector3(Normal.X, Normal.Y, Normal.Z) : triangles(Dimension).color = Color : triangles(Dimension).tex = New Vector2(triangles(Dimension).pos.X / DeltaX, triangles(Dimension).pos.Y / DeltaX)
        Dimension += 1 : triangles(Dimension).pos = New Vector4(XMaxP, YMaxP, ZP, 0.0) : triangles(Dimension).norm = New Vector3(Normal.X, Normal.Y, Normal.Z) : triangles(Dimension).color = Color : triangles(Dimension).tex = New Vector2(triangles(Dimension).pos.X / DeltaX, triangles(Dimension).pos.Y / DeltaX)
        Dimension += 1 : triangles(Dimension).pos = New Vector4(XMinP, YMinP, ZP, 0.0) : triangles(Dimension).norm = New Vector3(Normal.X, Normal.Y, Normal.Z) : triangles(Dimension).color = Color : triangles(Dimension).tex = New Vector2(triangles(Dimension).pos.X / DeltaX, triangles(Dimension).pos.Y / DeltaX)
        Dimension += 1 : triangles(Dimension).pos = New Vector4(XMaxP, YMaxP, ZP, 0.0) : triangles(Dimension).norm = New Vector3(Normal.X, Normal.Y, Normal.Z) : triangles(Dimension).color = Color : triangles(Dimension).tex = New Vector2(triangles(Dimension).pos.X / DeltaX, triangles(Dimension).pos.Y / DeltaX)
        Dimension += 1 : triangles(Dimension).pos = New Vector4(XMinP, YMaxP, ZP, 0.0) : triangles(Dimension).norm = New Vector3(Normal.X, Normal.Y, Normal.Z) : triangles(Dimension).color = Color : triangles(Dimension).tex = New Vector2(triangles(Dimension).pos.X / DeltaX, triangles(Dimension).pos.Y / DeltaX)

        Return triangles
    End Function

    ''' <summary>
    ''' Returns a Size by Size bitmap filled with one opaque color, set pixel by pixel, for use as a
    ''' solid texture.
    ''' </summary>
    Private Function GetImageWithFillColor1(inColor As Integer, Size As Integer) As Drawing.Bitmap
        Dim TheImage As New Drawing.Bitmap(Size, Size)
        Dim CustColor As Drawing.Color = GetColorFromInteger(inColor)

        Dim init As Integer = 0
        Dim final As Integer = Size - 1
        For i As Integer = init To final
            For j As Integer = init To final
                TheImage.SetPixel(j, i, CustColor)
            Next
        Next
        Return TheImage
    End Function

    ''' <summary>
    ''' Unpacks a VB RGB integer (red low byte, green middle, blue high) into a Color with alpha
    ''' TransFactor clamped to 0-255; MyR ends up holding blue, MyB green and Trans red. For
    ''' RGB(119, 136, 153) = 10061943, MyR = 153, the remainder 34935 gives MyB = 136 and Trans =
    ''' 119, so the result is FromArgb(255, 119, 136, 153).
    ''' </summary>
    Private Function GetColorFromInteger(InValue As Integer, Optional TransFactor As Integer = 255) As Drawing.Color
        Dim Trans As Integer, myG As Double = InValue
        Dim MyR As Integer = Int(myG / 256 / 256)
        myG = myG - MyR * 256 * 256
        Dim MyB As Integer = Int(myG / 256)
        Trans = Int(myG - MyB * 256)
        If TransFactor > 255 Then
            TransFactor = 255
        End If
        If TransFactor < 0 Then
            TransFactor = 0
        End If
        GetColorFromInteger = Drawing.Color.FromArgb(TransFactor, Trans, MyB, MyR)
    End Function

    ''' <summary>
    ''' Fills the engine's text table with axis labels X, Y and Z in red, green and blue, each 10%
    ''' past the end of its axis (1.1 times AxesLength) at height AxesLabelHeight. The table is
    ''' sized 0 to 3 with DXNumberTexts set to 3, and entries 1 to 3 are written, so slot 0 stays as
    ''' created.
    ''' </summary>
    Private Sub RenderGlobalAxesLabel()
        Dim gr As Graphics.Graphics = System3D.Graphics
        gr.ClearDXTextData()
        Dim idTxt As Integer = 3
        gr.DXNumberTexts = idTxt
        ReDim gr.DXTextData(0 To idTxt)
        idTxt = 1
        gr.DXTextData(idTxt).a1 = "X"
        gr.DXTextData(idTxt).color = Drawing.ColorTranslator.ToWin32(Drawing.Color.Red)
        gr.DXTextData(idTxt).asize = AxesLabelHeight
        gr.DXTextData(idTxt).x1 = AxesLength * 1.1
        gr.DXTextData(idTxt).y1 = 0
        gr.DXTextData(idTxt).z1 = 0
        gr.DXTextData(idTxt).x2 = AxesLength * 1.1
        gr.DXTextData(idTxt).y2 = 0
        gr.DXTextData(idTxt).z2 = 0
        gr.DXTextData(idTxt).angle = 90
        gr.DXTextData(idTxt).hAlign = 0
        gr.DXTextData(idTxt).vAlign = 0

        idTxt = 2
        gr.DXTextData(idTxt).a1 = "Y"
        gr.DXTextData(idTxt).color = Drawing.ColorTranslator.ToWin32(Drawing.Color.Green)
        gr.DXTextData(idTxt).asize = AxesLabelHeight
        gr.DXTextData(idTxt).x1 = 0
        gr.DXTextData(idTxt).y1 = AxesLength * 1.1
        gr.DXTextData(idTxt).z1 = 0
        gr.DXTextData(idTxt).x2 = 0
        gr.DXTextData(idTxt).y2 = AxesLength * 1.1
        gr.DXTextData(idTxt).z2 = 0
        gr.DXTextData(idTxt).angle = 90
        gr.DXTextData(idTxt).hAlign = 0
        gr.DXTextData(idTxt).vAlign = 0

        idTxt = 3
        gr.DXTextData(idTxt).a1 = "Z"
        gr.DXTextData(idTxt).color = Drawing.ColorTranslator.ToWin32(Drawing.Color.Blue)
        gr.DXTextData(idTxt).asize = AxesLabelHeight
        gr.DXTextData(idTxt).x1 = 0
        gr.DXTextData(idTxt).y1 = 0
        gr.DXTextData(idTxt).z1 = AxesLength * 1.1
        gr.DXTextData(idTxt).x2 = 0
        gr.DXTextData(idTxt).y2 = 0
        gr.DXTextData(idTxt).z2 = AxesLength * 1.1
        gr.DXTextData(idTxt).angle = 90
        gr.DXTextData(idTxt).hAlign = 0
        gr.DXTextData(idTxt).vAlign = 0
    End Sub

    ''' <summary>
    ''' Uploads the three global axes as one array of six vertices, where consecutive pairs (0,1),
    ''' (2,3) and (4,5) run from the origin to AxesLength along X in red, Y in green and Z in blue;
    ''' the vertex colors carry the color, and a blank 16-pixel bitmap is passed as texture.
    ''' </summary>
    Private Sub RenderGlobalAxes()
        Dim gr As Graphics.Graphics = Me.System3D.Graphics
        Dim allLinesModel As Graphics.Lines.ModelFormat() = New Graphics.Lines.ModelFormat(5) {}
        allLinesModel(0) = New Graphics.Lines.ModelFormat
        With allLinesModel(0)
            .x = 0
            .y = 0
            .z = 0
            .clr = New Color4(1, 0, 0, 1)
        End With
        allLinesModel(1) = New Graphics.Lines.ModelFormat
        With allLinesModel(1)
            .x = AxesLength
            .y = 0
            .z = 0
            .clr = New Color4(1, 0, 0, 1)
        End With
        allLinesModel(2) = New Graphics.Lines.ModelFormat
        With allLinesModel(2)
            .x = 0
            .y = 0
            .z = 0
            .clr = New Color4(0, 1, 0, 1)
        End With
        allLinesModel(3) = New Graphics.Lines.ModelFormat
        With allLinesModel(3)
            .x = 0
            .y = AxesLength
            .z = 0
            .clr = New Color4(0, 1, 0, 1)
        End With
        allLinesModel(4) = New Graphics.Lines.ModelFormat
        With allLinesModel(4)
            .x = 0
            .y = 0
            .z = 0
            .clr = New Color4(0, 0, 1, 1)
        End With
        allLinesModel(5) = New Graphics.Lines.ModelFormat
        With allLinesModel(5)
            .x = 0
            .y = 0
            .z = AxesLength
            .clr = New Color4(0, 0, 1, 1)
        End With
        gr.InitializeLines(allLinesModel, New Drawing.Bitmap(16, 16))
    End Sub

    ''' <summary>
    ''' Fits a perspective camera around an axis-aligned box. Angles arrive in degrees and are
    ''' converted to radians. GetCameraDistance returns the eye distance and the projected window,
    ''' and the window is widened on one axis to match the form's aspect ratio. Near, depth, zoom,
    ''' camera position, up vector and projection matrix are then set from that result.
    ''' </summary>
    Private Sub SetProjectionMatrixParameters(AperAngle As Double, PlanAngle As Double, ElevationAngle As Double, MinX As Double, MaxX As Double, MinY As Double, MaxY As Double, MinZ As Double, MaxZ As Double, CameraUpX As Double, CameraUpY As Double, CameraUpZ As Double)
        AperAngle = AperAngle * (PI / 180)
        PlanAngle = PlanAngle * (PI / 180)
        ElevationAngle = ElevationAngle * (PI / 180)
        Dim Xm1 As Double, Ym1 As Double, Xm2 As Double, Ym2 As Double
        Dim Dist As Double = GetCameraDistance(Xm1, Xm2, Ym1, Ym2, MinX, MaxX, MinY, MaxY, MinZ, MaxZ, PlanAngle, ElevationAngle, AperAngle)
        Dim scrtmp As Double
        ' Compares units per pixel on each axis and pads the other axis to match. A 10 by 5 window
        ' on a 1000 by 400 form gives 0.01 against 0.0125, so X is widened to 5 / 400 * 1000 =
        ' 12.5 around its center and Zoom becomes 1000 / 12.5 = 80 pixels per unit.
        If (Xm2 - Xm1) / Me.Width > (Ym2 - Ym1) / Me.Height Then
            scrtmp = (Ym2 + Ym1) / 2
            Dim d1 As Double = (Xm2 - Xm1) / Me.Width * Me.Height
            Ym2 = scrtmp + d1 / 2
            Ym1 = scrtmp - d1 / 2
        Else
            scrtmp = (Xm2 + Xm1) / 2
            Dim d1 As Double = (Ym2 - Ym1) / Me.Height * Me.Width
            Xm2 = scrtmp + d1 / 2
            Xm1 = scrtmp - d1 / 2
        End If
        ' Near is a tenth of the eye distance and Depth a hundred times it; a distance of 50 gives
        ' 5 and 5000.
        Dim Near As Double = Dist / 10, Depth As Double = Dist * 100, Zoom As Double = Me.Width / (Xm2 - Xm1)
        Dim xFocus As Double = (MaxX + MinX) / 2, yFocus As Double = (MaxY + MinY) / 2, zFocus As Double = (MaxZ + MinZ) / 2
        ' The eye sits Dist from the box center along (cos E cos P, cos E sin P, sin E), the same
        ' vector GetViewDirection uses as its view normal; with P = -35 and E = 45 degrees, it
        ' lies above the box toward +X and -Y.
        Dim xc As Double = xFocus + Dist * Cos(ElevationAngle) * Cos(PlanAngle), yc As Double = yFocus + Dist * Cos(ElevationAngle) * Sin(PlanAngle), zc As Double = zFocus + Dist * Sin(ElevationAngle)
        System3D.SetScreenNear(Near)
        System3D.SetScreendepth(Depth)
        System3D.SetZoomFactor(Zoom)
        System3D.OrthoView = 0
        System3D.SetPerspective(True)
        System3D.Graphics.InitializeCamera(xc, yc, zc, xFocus, yFocus, zFocus)
        System3D.Graphics.Camera.UpX = CameraUpX
        System3D.Graphics.Camera.UpY = CameraUpY
        System3D.Graphics.Camera.UpZ = CameraUpZ
        System3D.Graphics.Camera.Render()
        ' Converts the aperture back to degrees before it is passed on, undoing the conversion at
        ' the top.
        AperAngle = AperAngle * (180 / PI)
        System3D.InitializeProjectionMatrix(Me, Xm1, Ym1, Xm2, Ym2, AperAngle)
    End Sub

    ''' <summary>
    ''' Finds how far the eye must be from the box center for every corner to fall inside the
    ''' viewing cone. It also returns, through the ByRef arguments, the x and y extent of the eight
    ''' corners after perspective projection at that distance.
    ''' </summary>
    Private Function GetCameraDistance(ByRef WMinX As Double, ByRef WMaxX As Double, ByRef WMinY As Double, ByRef WMaxY As Double, xMin As Double, xMax As Double, yMin As Double, yMax As Double, zMin As Double, zMax As Double, PlanAngle As Double, ElevationAngle As Double, AperAngle As Double) As Double
        Dim uMin(0 To 3) As Double
        Dim uMax(0 To 3) As Double
        Dim uc(0 To 3) As Double
        Dim xB As Double
        Dim XP() As Double
        Dim YP() As Double
        Dim zP() As Double
        Dim xPp() As Double
        Dim yPp() As Double
        Dim zPp() As Double
        Dim hPp() As Double
        Dim CT(0) As Double
        Dim st(0) As Double
        Dim ht(0) As Double
        ' Assigning Nothing to a Double gives 0, so the running maximum starts at zero.
        Dim tmp As Double = Nothing

        uMax(1) = xMax
        uMin(1) = xMin
        uMax(2) = yMax
        uMin(2) = yMin
        uMax(3) = zMax
        uMin(3) = zMin

        Dim x, y, z As Double
        GetViewDirection(PlanAngle, ElevationAngle, CT, st, ht)
        ' Padding is 5% of the Z span, falling back to the Y span, then the X span, then 1 when
        ' all are zero; Z from 0 to 8 gives 0.4.
        xB = (Abs(uMax(3) - uMin(3)) * 0.05)
        If (xB = 0) Then
            xB = (Abs(uMax(2) - uMin(2)) * 0.05)
        End If
        If (xB = 0) Then
            xB = (Abs(uMax(1) - uMin(1)) * 0.05)
        End If
        If (xB = 0) Then
            xB = 1.0
        End If
        ' Any axis flatter than tol is padded by plus and minus the padding, so a planar or linear
        ' model still gives a box with extent on every axis.
        If Abs(uMax(1) - uMin(1)) < tol Then
            uMax(1) = uMax(1) + xB
            uMin(1) = uMin(1) - xB
        End If
        If Abs(uMax(2) - uMin(2)) < tol Then
            uMax(2) = uMax(2) + xB
            uMin(2) = uMin(2) - xB
        End If
        If Abs(uMax(3) - uMin(3)) < tol Then
            uMax(3) = uMax(3) + xB
            uMin(3) = uMin(3) - xB
        End If
        ' Shifts the box to its center uc, so uMin and uMax become half-extents symmetric about
        ' zero.
        For i As Integer = 1 To 3
            uc(i) = (uMax(i) + uMin(i)) / 2
            uMax(i) = uMax(i) - uc(i)
            uMin(i) = uMin(i) - uc(i)
        Next
        ' Visits the eight corners of the centered box, each a combination of the plus and minus
        ' half-extents.
        For k As Integer = 1 To 2
            Dim X0, Y0, Z0 As Double
            If k = 2 Then
                X0 = uMin(1)
            Else
                X0 = uMax(1)
            End If
            For i As Integer = 1 To 2
                If i = 2 Then
                    Y0 = uMin(2)
                Else
                    Y0 = uMax(2)
                End If
                For j As Integer = 1 To 2
                    If j = 2 Then
                        Z0 = uMin(3)
                    Else
                        Z0 = uMax(3)
                    End If
                    ' Rotates the corner into view coordinates: x and y across the screen, z along
                    ' the view normal toward the eye.
                    x = X0 * (CT(1)) + Y0 * (CT(2)) + Z0 * (CT(3))
                    y = X0 * (st(1)) + Y0 * (st(2)) + Z0 * (st(3))
                    z = X0 * (ht(1)) + Y0 * (ht(2)) + Z0 * (ht(3))
                    ' Distance needed for this corner is its depth z plus its radial offset
                    ' divided by tan(aperture / 2). With a 30 degree aperture (tan 15 degrees
                    ' about 0.268), a corner at x 3, y 4, z 2 needs about 2 + 5 / 0.268 = 20.7.
                    ' The largest value over all corners is kept, never below 1.01 times a
                    ' corner's z, keeping the eye in front of every corner.
                    xB = z + (Sqrt(x * x + y * y)) / (Tan(AperAngle / 2))
                    If tmp < xB Then
                        tmp = xB
                    End If
                    If tmp < 1.01F * z Then
                        tmp = 1.01F * z
                    End If
                Next j
            Next i
        Next k
        Dim m As Integer
        ' The second pass uses the unpadded input bounds, listed as the bottom face (1 to 4) then
        ' the top face (5 to 8); index 0 is not filled.
        ReDim XP(0 To 8)
        ReDim YP(0 To 8)
        ReDim zP(0 To 8)
        ReDim xPp(0 To 8)
        ReDim yPp(0 To 8)
        ReDim zPp(0 To 8)
        ReDim hPp(0 To 8)
        XP(1) = xMin
        YP(1) = yMin
        zP(1) = zMin
        XP(2) = xMax
        YP(2) = yMin
        zP(2) = zMin
        XP(3) = xMax
        YP(3) = yMax
        zP(3) = zMin
        XP(4) = xMin
        YP(4) = yMax
        zP(4) = zMin
        XP(5) = xMin
        YP(5) = yMin
        zP(5) = zMax
        XP(6) = xMax
        YP(6) = yMin
        zP(6) = zMax
        XP(7) = xMax
        YP(7) = yMax
        zP(7) = zMax
        XP(8) = xMin
        YP(8) = yMax
        zP(8) = zMax
        For m = 1 To 8
            SetPerspectiveCoor(uc(1), uc(2), uc(3), CT, st, ht, XP(m), YP(m), zP(m), xPp(m), yPp(m), zPp(m), hPp(m))
            ' Perspective divide: the scale h = d / (d - zp) enlarges corners nearer the eye, so d
            ' = 20 and zp = 4 give h = 1.25. A corner at or behind the eye plane gets a very large
            ' fixed h instead of a division by near zero, and a non-positive d leaves the
            ' coordinates unscaled.
            If tmp > 0 Then
                If (tmp - zPp(m)) > 0.00001 Then
                    hPp(m) = tmp / (tmp - zPp(m))
                Else
                    hPp(m) = 99999.99999999999
                End If
                xPp(m) = xPp(m) * hPp(m)
                yPp(m) = yPp(m) * hPp(m)
            Else
                hPp(m) = 1
            End If
        Next m
        ' The projected window is the minimum and maximum of the eight scaled x and y values,
        ' starting from corner 1.
        WMinX = xPp(1)
        WMaxX = xPp(1)
        WMinY = yPp(1)
        WMaxY = yPp(1)
        For m = 2 To 8
            If xPp(m) < WMinX Then WMinX = xPp(m)
            If xPp(m) > WMaxX Then WMaxX = xPp(m)
            If yPp(m) < WMinY Then WMinY = yPp(m)
            If yPp(m) > WMaxY Then WMaxY = yPp(m)
        Next m
        GetCameraDistance = tmp
    End Function

    ''' <summary>
    ''' Expresses a point relative to the focus in the view basis; each output is the dot product of
    ''' the offset with one basis row.
    ''' </summary>
    Private Sub SetPerspectiveCoor(xf As Double, yf As Double, zf As Double, ct As Double(), st As Double(), ht As Double(), ByRef x As Double, ByRef y As Double, ByRef z As Double, ByRef xp As Double, ByRef yp As Double, ByRef zp As Double, ByRef H As Double)
        Dim xt As Double = x - xf, yt As Double = y - yf, zt As Double = z - zf
        xp = xt * (ct(1)) + yt * (ct(2)) + zt * (ct(3))
        yp = xt * (st(1)) + yt * (st(2)) + zt * (st(3))
        zp = xt * (ht(1)) + yt * (ht(2)) + zt * (ht(3))
        'Don't need H, so we don't compute it!
    End Sub

    ''' <summary>
    ''' Builds an orthonormal view basis from plan angle pa and elevation EA in radians: N points
    ''' from the focus toward the eye, V is screen up and U screen right. The arrays are reallocated
    ''' to 0 to 3 and used from index 1, replacing the caller's one-element arrays. For pa = 0 and
    ''' EA = 0, N = (1,0,0), V = (0,0,1) and U = (0,1,0).
    ''' </summary>
    Public Sub GetViewDirection(ByRef pa As Double, ByRef EA As Double, ByRef CT() As Double, ByRef st() As Double, ByRef ht() As Double)
        Dim InitWTflag As Boolean
        Dim i As Integer, j As Integer
        Dim U(0 To 3) As Double, V(0 To 3) As Double, N(0 To 3) As Double
        Dim T(0 To 3, 0 To 3) As Double
        ReDim CT(0 To 3)
        ReDim st(0 To 3)
        ReDim ht(0 To 3)
        N(1) = Cos(pa) * Cos(EA)
        N(2) = Sin(pa) * Cos(EA)
        N(3) = Sin(EA)
        V(1) = 0.0
        V(2) = 0.0
        V(3) = 1.0
        ' When cos EA is below zero, the trial up vector is -Z instead of +Z.
        If Cos(EA) < 0 Then
            V(3) = -1.0
        End If
        ' U = V x N. When the view looks straight along Z, the cross product is shorter than tol
        ' and U falls back to the horizontal direction (-sin pa, cos pa, 0).
        InitWTflag = CrossProduct(V, N, U, tol)
        If Not InitWTflag Then
            U(1) = -Sin(pa)
            U(2) = Cos(pa)
            U(3) = 0
        End If
        ' Recomputing V from N and U, then N from U and V, leaves the three vectors mutually
        ' perpendicular and of unit length.
        CrossProduct(N, U, V, tol)
        CrossProduct(U, V, N, tol)
        ' T is the identity, so the loop below copies U, V and N into CT, st and ht unchanged.
        For i = 1 To 3
            For j = 1 To 3
                T(i, j) = 0.0
            Next j
        Next i
        T(1, 1) = 1
        T(2, 2) = 1
        T(3, 3) = 1
        For i = 1 To 3
            CT(i) = U(1) * T(i, 1) + U(2) * T(i, 2) + U(3) * T(i, 3)
            st(i) = V(1) * T(i, 1) + V(2) * T(i, 2) + V(3) * T(i, 3)
            ht(i) = N(1) * T(i, 1) + N(2) * T(i, 2) + N(3) * T(i, 3)
        Next i
    End Sub

    ''' <summary>
    ''' Writes a x B into c and normalizes it, returning True. When the length is below CPtol, c
    ''' keeps the raw short vector and the result is False.
    ''' </summary>
    Private Function CrossProduct(ByRef a() As Double, ByRef B() As Double, ByRef c() As Double, ByRef CPtol As Double) As Boolean
        Dim r1 As Double
        CrossProduct = False
        c(1) = a(2) * B(3) - a(3) * B(2)
        c(2) = a(3) * B(1) - a(1) * B(3)
        c(3) = a(1) * B(2) - a(2) * B(1)
        r1 = Sqrt(c(1) * c(1) + c(2) * c(2) + c(3) * c(3))
        If Not r1 < CPtol Then
            c(1) = c(1) / r1
            c(2) = c(2) / r1
            c(3) = c(3) / r1
            CrossProduct = True
        End If
    End Function

    Private Sub TemplatePropertiesForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Shift = True Then
            If ShiftKeyPressed = False Then
                ShiftKeyPressed = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' KeyDown only sets the flag; any KeyUp clears it, including the release of a key other than
    ''' Shift.
    ''' </summary>
    Private Sub TemplatePropertiesForm_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        ShiftKeyPressed = False
    End Sub

    ''' <summary>
    ''' Paint is ignored during a drag-resize; otherwise the engine renders one frame when it
    ''' exists.
    ''' </summary>
    Private Sub picMain_Paint(sender As Object, e As PaintEventArgs) Handles picMain.Paint
        If mResizing = ResizeState.Busy Then
            Return
        End If
        If Not System3D Is Nothing Then
            System3D.RenderFrame()
        End If
    End Sub

    ''' <summary>
    ''' Forwards the double-click to the engine and renders; ToolReset_Click also calls this with a
    ''' synthetic left double-click.
    ''' </summary>
    Private Sub picMain_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles picMain.MouseDoubleClick
        If System3D Is Nothing Then
            Exit Sub
        End If
        System3D.FormMouseDoubleClick(sender, e)
        System3D.RenderFrame()
    End Sub

    ''' <summary>
    ''' Forwards wheel input and renders; the zoom buttons and picMain_Refresh_Zoom call this with
    ''' synthetic wheel events at the center of picMain.
    ''' </summary>
    Private Sub picMain_MouseWheel(sender As Object, e As MouseEventArgs) Handles picMain.MouseWheel
        If System3D Is Nothing Then
            Exit Sub
        End If
        System3D.FormMouseWheel(sender, e)
        System3D.RenderFrame()
    End Sub

    Private Sub picMain_MouseDown(sender As Object, e As MouseEventArgs) Handles picMain.MouseDown
        If System3D Is Nothing Then
            Exit Sub
        End If
        ' The middle button overrides the toolbar mode: pan without Shift, rotation with Shift.
        ' Other buttons use the toolbar's CurrentMouseMode, and the engine's mode is reassigned
        ' only when it differs.
        If e.Button = MouseButtons.Middle AndAlso ShiftKeyPressed = False Then
            If Not System3D.CurrentMouseMode.Equals("Pan") Then
                System3D.CurrentMouseMode = "Pan"
            End If
        ElseIf e.Button = MouseButtons.Middle AndAlso ShiftKeyPressed = True Then
            If Not System3D.CurrentMouseMode.Equals("DynamicRotation") Then
                System3D.CurrentMouseMode = "DynamicRotation"
            End If
        Else
            If Not System3D.CurrentMouseMode.Equals(CurrentMouseMode) Then
                System3D.CurrentMouseMode = CurrentMouseMode
            End If
        End If
        System3D.FormMouseDown(sender, e)
        System3D.RenderFrame()
    End Sub

    Private Sub picMain_MouseMove(sender As Object, e As MouseEventArgs) Handles picMain.MouseMove
        If System3D Is Nothing Then
            Exit Sub
        End If
        System3D.FormMouseMove(sender, e)
        System3D.RenderFrame()
    End Sub

    ''' <summary>
    ''' Reads the toolbar check state back into CurrentMouseMode and hands it to the engine before
    ''' forwarding the release, which ends any middle-button override. The toolbar sync runs even
    ''' when the engine is absent.
    ''' </summary>
    Private Sub picMain_MouseUp(sender As Object, e As MouseEventArgs) Handles picMain.MouseUp
        If ToolPan.Checked = True Then
            CurrentMouseMode = "Pan"
        ElseIf ToolRotate.Checked = True Then
            CurrentMouseMode = "DynamicRotation"
        End If
        If System3D Is Nothing Then
            Exit Sub
        End If
        If Not System3D.CurrentMouseMode.Equals(CurrentMouseMode) Then
            System3D.CurrentMouseMode = CurrentMouseMode
        End If
        System3D.FormMouseUp(sender, e)
        System3D.RenderFrame()
    End Sub

    ''' <summary>
    ''' Sends a mouse move with no buttons at the center of picMain, so the engine processes an
    ''' event and renders the rebuilt scene.
    ''' </summary>
    Private Sub picMain_Refresh_Move()
        Dim mEvt As MouseEventArgs
        mEvt = New MouseEventArgs(MouseButtons.None, 0, picMain.Width / 2, picMain.Height / 2, 1)
        Call picMain_MouseMove(picMain, mEvt)
    End Sub

    ''' <summary>
    ''' Sends one wheel step forward and one back at the center of picMain, each followed by a
    ''' render; Shown and the resize handlers use this to redraw at the new size.
    ''' </summary>
    Private Sub picMain_Refresh_Zoom()
        Dim mEvt As MouseEventArgs
        mEvt = New MouseEventArgs(MouseButtons.None, 0, picMain.Width / 2, picMain.Height / 2, 1)
        Call picMain_MouseWheel(picMain, mEvt)
        mEvt = New MouseEventArgs(MouseButtons.None, 0, picMain.Width / 2, picMain.Height / 2, -1)
        Call picMain_MouseWheel(picMain, mEvt)
    End Sub

    Private WithEvents ToolReset As ToolStripButton
    Private WithEvents ToolZoomIn As ToolStripButton
    Private WithEvents ToolZoomOut As ToolStripButton
    Private WithEvents ToolPan As ToolStripButton
    Private WithEvents ToolRotate As ToolStripButton
    Private WithEvents ToolExtrude As ToolStripButton
    Private WithEvents ToolColor As ToolStripButton

    ''' <summary>
    ''' Builds the 3D toolbar; Rotate starts checked to match the default CurrentMouseMode, and
    ''' Extrude starts from the saved Extruded option.
    ''' </summary>
    Private Sub InitializeToolstrip3D()
        Me.ToolReset = New System.Windows.Forms.ToolStripButton
        With Me.ToolReset
            .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
            .Image = My.Resources.tsRestoreFullView20
            .ImageTransparentColor = System.Drawing.Color.White
            .Name = "ToolReset"
            .Size = New System.Drawing.Size(24, 24)
            .Text = "Restore Full View"
        End With

        Me.ToolZoomIn = New System.Windows.Forms.ToolStripButton
        With Me.ToolZoomIn
            .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
            .Image = My.Resources.tsZoomInOneStep20
            .ImageTransparentColor = System.Drawing.Color.White
            .Name = "ToolZoomIn"
            .Size = New System.Drawing.Size(24, 24)
            .Text = "Zoom-In One Step"
            .TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
            .ToolTipText = "Zoom-In One Step"
        End With

        Me.ToolZoomOut = New System.Windows.Forms.ToolStripButton
        With Me.ToolZoomOut
            .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
            .Image = My.Resources.tsZoomOutOneStep20
            .ImageTransparentColor = System.Drawing.Color.White
            .Name = "ToolZoomOut"
            .Size = New System.Drawing.Size(24, 24)
            .Text = "Zoom-Out One Step"
            .ToolTipText = "Zoom-Out One Step"
        End With

        Me.ToolPan = New System.Windows.Forms.ToolStripButton
        With Me.ToolPan
            .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
            .Image = My.Resources.msPan20
            .ImageTransparentColor = System.Drawing.Color.White
            .Name = "ToolPan"
            .Size = New System.Drawing.Size(24, 24)
            .Text = "Pan"
            .ToolTipText = "Pan"
            .Checked = False
        End With

        Me.ToolRotate = New System.Windows.Forms.ToolStripButton
        With Me.ToolRotate
            .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
            .Image = My.Resources.tsRotate3DView20
            .ImageTransparentColor = System.Drawing.Color.White
            .Name = "ToolRotate"
            .Size = New System.Drawing.Size(24, 24)
            .Text = "Rotate"
            .ToolTipText = "Rotate"
            .Checked = True
        End With

        Me.ToolExtrude = New System.Windows.Forms.ToolStripButton
        With Me.ToolExtrude
            .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
            .Image = My.Resources.msEditExtrude20
            .ImageTransparentColor = System.Drawing.Color.White
            .Name = "ToolExtrude"
            .Size = New System.Drawing.Size(24, 24)
            .Text = "Extrude"
            .ToolTipText = "Extrude"
            .Checked = xApp.DisplayOptions.Extruded
            ' CheckOnClick toggles Checked before Click fires, so ToolExtrude_Click reads the new
            ' state.
            .CheckOnClick = True
        End With

        Me.ToolColor = New System.Windows.Forms.ToolStripButton
        With Me.ToolColor
            .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
            .Image = My.Resources.msOptionsGraphicsColors20
            .ImageTransparentColor = System.Drawing.Color.White
            .Name = "ToolColor"
            .Size = New System.Drawing.Size(24, 24)
            .Text = "Color"
            .ToolTipText = "Color"
        End With
        Me.tsMain.Items.AddRange(New ToolStripItem() {ToolReset, ToolZoomIn, ToolZoomOut, ToolPan, New ToolStripSeparator, ToolRotate, New ToolStripSeparator, ToolExtrude, New ToolStripSeparator, ToolColor})
    End Sub

    ''' <summary>
    ''' Restores the full view by sending a synthetic left double-click at (0,0) to the engine, then
    ''' clicks the button of the current mode again so the check marks match CurrentMouseMode.
    ''' </summary>
    Private Sub ToolReset_Click(sender As Object, e As EventArgs) Handles ToolReset.Click
        Dim MouseEvt As MouseEventArgs
        MouseEvt = New MouseEventArgs(MouseButtons.Left, 0, 0, 0, 0)
        Call picMain_MouseDoubleClick(picMain, MouseEvt)
        If System.String.Equals(Me.CurrentMouseMode, "Pan") Then
            ToolPan.PerformClick()
        ElseIf System.String.Equals(Me.CurrentMouseMode, "DynamicRotation") Then
            ToolRotate.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Each zoom button is one wheel step at the center of picMain, +1 to zoom in and -1 to zoom
    ''' out.
    ''' </summary>
    Private Sub ToolZoomIn_Click(sender As Object, e As EventArgs) Handles ToolZoomIn.Click
        Dim MouseEvt As MouseEventArgs
        MouseEvt = New MouseEventArgs(MouseButtons.None, 0, picMain.Width / 2, picMain.Height / 2, +1)
        Call picMain_MouseWheel(picMain, MouseEvt)
    End Sub

    Private Sub ToolZoomOut_Click(sender As Object, e As EventArgs) Handles ToolZoomOut.Click
        Dim MouseEvt As MouseEventArgs
        MouseEvt = New MouseEventArgs(MouseButtons.None, 0, picMain.Width / 2, picMain.Height / 2, -1)
        Call picMain_MouseWheel(picMain, MouseEvt)
    End Sub

    ''' <summary>
    ''' Pan and Rotate exclude each other: each sets CurrentMouseMode and swaps the two check marks,
    ''' and the engine receives the mode on the next mouse down or up.
    ''' </summary>
    Private Sub ToolPan_Click(sender As Object, e As EventArgs) Handles ToolPan.Click
        Me.CurrentMouseMode = "Pan"
        ToolPan.Checked = True
        ToolRotate.Checked = False
    End Sub

    Private Sub ToolRotate_Click(sender As Object, e As EventArgs) Handles ToolRotate.Click
        Me.CurrentMouseMode = "DynamicRotation"
        ToolPan.Checked = False
        ToolRotate.Checked = True
    End Sub

    ''' <summary>
    ''' Saves the toggled display style to the shared options and rebuilds the scene, keeping the
    ''' current camera.
    ''' </summary>
    Private Sub ToolExtrude_Click(sender As Object, e As EventArgs) Handles ToolExtrude.Click
        xApp.DisplayOptions.Extruded = ToolExtrude.Checked
        UpdateModel3DView()
    End Sub

    ''' <summary>
    ''' The dialog edits a clone of the display options, so Cancel leaves them untouched and OK
    ''' replaces them. The scene is rebuilt either way, with the current camera.
    ''' </summary>
    Private Sub ToolColor_Click(sender As Object, e As EventArgs) Handles ToolColor.Click
        Dim dlg As MatColor
        dlg = New MatColor
        dlg.DisplayOptions = xApp.DisplayOptions.Clone()
        dlg.Template = BridgePierData.PierFrameType
        If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            xApp.DisplayOptions = dlg.DisplayOptions
        End If
        dlg.Dispose()
        dlg = Nothing
        UpdateModel3DView()
    End Sub

    Private WithEvents ParamsToolRubbeZoom As ToolStripButton
    Private WithEvents ParamsToolReset As ToolStripButton
    Private WithEvents ParamsToolZoomPrev As ToolStripButton
    Private WithEvents ParamsToolZoomIn As ToolStripButton
    Private WithEvents ParamsToolZoomOut As ToolStripButton
    Private WithEvents ParamsToolPan As ToolStripButton
    Private WithEvents ParamsToolFloatWindow As ToolStripButton
    Private WithEvents ParametricDefinitionsForm As ParametricDefinitionsForm
    Private Viewer As cGraphicViewerGDI

    ''' <summary>
    ''' Builds the 2D toolbar, whose buttons drive Viewer directly with zoom steps of 0.1, plus a
    ''' button that opens the drawing in a larger dialog.
    ''' </summary>
    Private Sub InitializeToolstrip2D()
        Me.ParamsToolRubbeZoom = New System.Windows.Forms.ToolStripButton
        With Me.ParamsToolRubbeZoom
            .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
            .Image = My.Resources.msViewRubberBandZoom20
            .ImageTransparentColor = System.Drawing.Color.White
            .Size = New System.Drawing.Size(24, 24)
            .Name = "ParamsToolRubbeZoom"
            .Text = "Rubber Band Zoom"
            .ToolTipText = "Rubber Band Zoom"
        End With
        Me.ParamsToolReset = New System.Windows.Forms.ToolStripButton
        With Me.ParamsToolReset
            .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
            .Image = My.Resources.tsRestoreFullView20
            .ImageTransparentColor = System.Drawing.Color.White
            .Size = New System.Drawing.Size(24, 24)
            .Name = "ParamsToolReset"
            .Text = "Restore Full View"
            .ToolTipText = "Restore Full View"
        End With

        Me.ParamsToolZoomPrev = New System.Windows.Forms.ToolStripButton
        With Me.ParamsToolZoomPrev
            .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
            .Image = My.Resources.msViewPreviousZoom20
            .ImageTransparentColor = System.Drawing.Color.White
            .Size = New System.Drawing.Size(24, 24)
            .Name = "ParamsToolZoomPrev"
            .Text = "Previous Zoom"
            .ToolTipText = "Zoom-In One Step"
        End With

        Me.ParamsToolZoomIn = New System.Windows.Forms.ToolStripButton
        With Me.ParamsToolZoomIn
            .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
            .Image = My.Resources.tsZoomInOneStep20
            .ImageTransparentColor = System.Drawing.Color.White
            .Size = New System.Drawing.Size(24, 24)
            .Text = "Zoom-In One Step"
            .Name = "ParamsToolZoomIn"
            .ToolTipText = "Zoom-In One Step"
        End With

        Me.ParamsToolZoomOut = New System.Windows.Forms.ToolStripButton
        With Me.ParamsToolZoomOut
            .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
            .Image = My.Resources.tsZoomOutOneStep20
            .ImageTransparentColor = System.Drawing.Color.White
            .Size = New System.Drawing.Size(24, 24)
            .Name = "ParamsToolZoomOut"
            .Text = "Zoom-Out One Step"
            .ToolTipText = "Zoom-Out One Step"
        End With

        Me.ParamsToolPan = New System.Windows.Forms.ToolStripButton
        With Me.ParamsToolPan
            .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
            .Image = My.Resources.msPan20
            .ImageTransparentColor = System.Drawing.Color.White
            .Size = New System.Drawing.Size(24, 24)
            .Name = "ParamsToolPan"
            .Text = "Pan"
            .ToolTipText = "Pan"
        End With

        Me.ParamsToolFloatWindow = New System.Windows.Forms.ToolStripButton
        With Me.ParamsToolFloatWindow
            .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
            .Image = My.Resources.msExpand
            .ImageTransparentColor = System.Drawing.Color.White
            .Name = "ParamsToolFloatWindow"
            .Size = New System.Drawing.Size(24, 24)
            .Text = "Expand Window"
            .ToolTipText = "Expand Window"
        End With

        Me.tsParams.Items.AddRange(New ToolStripItem() {Me.ParamsToolRubbeZoom, Me.ParamsToolReset, Me.ParamsToolZoomPrev, Me.ParamsToolZoomIn, Me.ParamsToolZoomOut, Me.ParamsToolPan, New ToolStripSeparator, Me.ParamsToolFloatWindow})
    End Sub

    Private Sub ParamsToolRubbeZoom_Click(sender As Object, e As EventArgs) Handles ParamsToolRubbeZoom.Click
        Me.Viewer.DrawMode = GrViewerModes.RubberBandZoom
    End Sub

    Private Sub ParamsToolZoomPrev_Click(sender As Object, e As EventArgs) Handles ParamsToolZoomPrev.Click
        Me.Viewer.ZoomPrevious()
    End Sub

    Private Sub ParamsToolReset_Click(sender As Object, e As EventArgs) Handles ParamsToolReset.Click
        Me.Viewer.ResetView(True)
    End Sub

    Private Sub ParamsToolZoomIn_Click(sender As Object, e As EventArgs) Handles ParamsToolZoomIn.Click
        Me.Viewer.ZoomIn(0.1)
    End Sub

    Private Sub ParamsToolZoomOut_Click(sender As Object, e As EventArgs) Handles ParamsToolZoomOut.Click
        Me.Viewer.ZoomOut(0.1)
    End Sub

    Private Sub ParamsToolPan_Click(sender As Object, e As EventArgs) Handles ParamsToolPan.Click
        Me.Viewer.DrawMode = GrViewerModes.Pan
    End Sub

    ''' <summary>
    ''' Opens the drawing in a 1280 by 800 modal form, passing True to GetGrapicModel. The form
    ''' field is set only while the dialog is open, so DrawSelectedSubProps forwards models to it
    ''' only then. Nothing happens without a model or a sub-property object.
    ''' </summary>
    Private Sub ParamsToolFloatWindow_Click(sender As Object, e As EventArgs) Handles ParamsToolFloatWindow.Click
        If BridgePierData Is Nothing Then Exit Sub
        If BridgePierData.SubPropertyObject Is Nothing Then Exit Sub
        ParametricDefinitionsForm = New ParametricDefinitionsForm
        With ParametricDefinitionsForm
            .Width = 1280
            .Height = 800
            .SetGraphicModel(BridgePierData.Name, BridgePierData.SubPropertyObject.GetGrapicModel(True))
            .ShowDialog(Me)
        End With
        ParametricDefinitionsForm.Dispose()
        ParametricDefinitionsForm = Nothing
    End Sub

    ''' <summary>
    ''' Attaches a GDI viewer to piMain with grid, selection and moving turned off, and custom
    ''' cursors built from the rubber-band zoom and pan icons in slots 0 and 1.
    ''' </summary>
    Private Sub InitializeView2D()
        Viewer = New cGraphicViewerGDI(Me.piMain)
        Viewer.ShowGrid = False
        Viewer.AllowSelect = False
        Viewer.AllowMove = False
        Dim IRZ As Bitmap = My.Resources.msViewRubberBandZoom20
        Dim IP As Bitmap = My.Resources.msPan20
        Dim cCursor1 As New cZenleLixCursor, cCursor2 As New cZenleLixCursor
        Viewer.CustomCursors = New Cursor(0 To 2) {}
        Viewer.CustomCursors(0) = cCursor1.CreateCursor(IRZ, Nothing, New Drawing.Point(0, 0), False)
        Viewer.CustomCursors(1) = cCursor2.CreateCursor(IP, Nothing, New Drawing.Point(0, 0), False)
        Me.DoubleBuffered = True
    End Sub

    ''' <summary>
    ''' Shows the sub-property drawing in Viewer, using an empty model when there is no data; the
    ''' projected bounds are set to a unit square and the margins to 10% before ResetView fits it.
    ''' </summary>
    Private Sub DrawSelectedSubProps()
        Dim myGraphicModel As New cGraphicModel
        Dim titleText As String = ""
        If Not BridgePierData Is Nothing Then
            If Not BridgePierData.SubPropertyObject Is Nothing Then
                myGraphicModel = BridgePierData.SubPropertyObject.GetGrapicModel(False)
            End If
        End If
        With Viewer
            .GraphicModel = myGraphicModel
            .GraphicModel.ProjectedBounds = New sBounds2D(0.0, 0.0, 1.0, 1.0)
            .SetMargins(0.1, 0.1, 0.1, 0.1)
            .ResetView(True)
        End With
        If Not ParametricDefinitionsForm Is Nothing Then
            ParametricDefinitionsForm.SetGraphicModel(titleText, myGraphicModel)
        End If
    End Sub

    ''' <summary>
    ''' Shows a centered static image of the current sub-property object in piMain; BridgePierData
    ''' and its SubPropertyObject must be set.
    ''' </summary>
    Private Sub ShowSelectedSubPropsImage()
        piMain.BackgroundImage = BridgePierData.SubPropertyObject.GetGrapicImage(False)
        piMain.BackgroundImageLayout = ImageLayout.Center
    End Sub

    ''' <summary>
    ''' The toolbar and engine are built before ShowSelectedModel, which needs ToolReset and
    ''' System3D for the scene and the view reset. Without a model passed in, a template selection
    ''' dialog runs, and if it is cancelled or returns no model, the form closes.
    ''' </summary>
    Private Sub Me_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitializeToolstrip3D()
        InitializeView3DSystem()
        InitializeView3DWorld()
        If BridgePierData Is Nothing Then
            Dim retOK As Boolean = False
            Dim existingCollectionSelectionForm As New TemplatesSelectionForm
            existingCollectionSelectionForm.ZenleLixSapModel = Me.ZenleLixSapModel
            existingCollectionSelectionForm.ZenleLixCallback = Me.ZenleLixCallback
            If existingCollectionSelectionForm.ShowDialog() = DialogResult.OK Then
                If Not existingCollectionSelectionForm.Item Is Nothing AndAlso Not existingCollectionSelectionForm.Item.Model Is Nothing Then
                    retOK = True
                    BridgePierData = existingCollectionSelectionForm.Item.Model
                    ' Window title and help topic follow the template type; PileCap and PileBatter
                    ' share one entry, and any other type keeps the previous title.
                    Select Case BridgePierData.PierFrameType
                        Case Templates.IsolatedFooting
                            Me.Text = "Isolated Footing Foundation Property"
                            HelpConnection.SetHelp(Me, HelpProvider1, 906, 1203)
                        Case Templates.CombinedFooting
                            Me.Text = "Combined Footing Foundation Property"
                            HelpConnection.SetHelp(Me, HelpProvider1, 912, 1206)
                        Case Templates.PileCap, Templates.PileBatter
                            Me.Text = "Pile Group Foundation Property"
                            HelpConnection.SetHelp(Me, HelpProvider1, 908, 1204)
                        Case Templates.PilePier
                            Me.Text = "Pile Pier Foundation Property"
                            HelpConnection.SetHelp(Me, HelpProvider1, 910, 1205)
                        Case Templates.Shaft
                            Me.Text = "Pile Shaft Foundation Property"
                            HelpConnection.SetHelp(Me, HelpProvider1, 918, 1207)
                    End Select
                    ShowSelectedModel()
                End If
            End If
            existingCollectionSelectionForm.Dispose()
            existingCollectionSelectionForm = Nothing
            If retOK = False Then
                Me.Close()
                Exit Sub
            End If
        Else
            ' Same title and help mapping as for a template picked in the dialog.
            Select Case BridgePierData.PierFrameType
                Case Templates.IsolatedFooting
                    Me.Text = "Isolated Footing Foundation Property"
                    HelpConnection.SetHelp(Me, HelpProvider1, 906, 1203)
                Case Templates.CombinedFooting
                    Me.Text = "Combined Footing Foundation Property"
                    HelpConnection.SetHelp(Me, HelpProvider1, 912, 1206)
                Case Templates.PileCap, Templates.PileBatter
                    Me.Text = "Pile Group Foundation Property"
                    HelpConnection.SetHelp(Me, HelpProvider1, 908, 1204)
                Case Templates.PilePier
                    Me.Text = "Pile Pier Foundation Property"
                    HelpConnection.SetHelp(Me, HelpProvider1, 910, 1205)
                Case Templates.Shaft
                    Me.Text = "Pile Shaft Foundation Property"
                    HelpConnection.SetHelp(Me, HelpProvider1, 918, 1207)
            End Select
            ShowSelectedModel()
        End If
    End Sub

    ''' <summary>
    ''' From here on, size changes refresh the view; this first refresh draws at the shown size.
    ''' </summary>
    Private Sub Me_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        mResizing = ResizeState.Ready
        picMain_Refresh_Zoom()
    End Sub

    ''' <summary>
    ''' Holds off painting and SizeChanged refreshes for the whole drag-resize; ResizeEnd then
    ''' refreshes once.
    ''' </summary>
    Private Sub Me_ResizeBegin(sender As Object, e As EventArgs) Handles MyBase.ResizeBegin
        mResizing = ResizeState.Busy
    End Sub

    Private Sub Me_ResizeEnd(sender As Object, e As EventArgs) Handles MyBase.ResizeEnd
        mResizing = ResizeState.Ready
        picMain_Refresh_Zoom()
    End Sub

    ''' <summary>
    ''' Catches size changes that come without ResizeBegin and ResizeEnd, such as maximizing;
    ''' skipped before the form is shown and during a drag.
    ''' </summary>
    Private Sub Me_SizeChanged(sender As Object, e As EventArgs) Handles MyBase.SizeChanged
        If mResizing = ResizeState.Ready Then
            picMain_Refresh_Zoom()
        End If
    End Sub

    ''' <summary>
    ''' Switches to another template. When one is already loaded, the user must confirm, because the
    ''' model is replaced with the new template's defaults; cancelling either dialog keeps the
    ''' current model.
    ''' </summary>
    Private Sub tsTemplate_Click(sender As Object, e As EventArgs) Handles tsTemplate.Click
        Dim existingCollectionSelectionForm As New TemplatesSelectionForm
        Dim myBool As Boolean = True
        If existingCollectionSelectionForm.ShowDialog() = DialogResult.OK Then
            If Not existingCollectionSelectionForm.Item Is Nothing AndAlso Not existingCollectionSelectionForm.Item.Model Is Nothing Then
                If Not BridgePierData Is Nothing Then
                    If MessageBox.Show("The current model will be updated with default values from selected template. Are you sure you want to continue?", "Update Model", MessageBoxButtons.OKCancel) = DialogResult.Cancel Then
                        myBool = False
                    End If
                End If
                If myBool = True Then
                    BridgePierData = existingCollectionSelectionForm.Item.Model
                    Select Case BridgePierData.PierFrameType
                        Case Templates.IsolatedFooting
                            Me.Text = "Isolated Footing Foundation Property"
                            HelpConnection.SetHelp(Me, HelpProvider1, 906, 1203)
                        Case Templates.CombinedFooting
                            Me.Text = "Combined Footing Foundation Property"
                            HelpConnection.SetHelp(Me, HelpProvider1, 912, 1206)
                        Case Templates.PileCap, Templates.PileBatter
                            Me.Text = "Pile Group Foundation Property"
                            HelpConnection.SetHelp(Me, HelpProvider1, 908, 1204)
                        Case Templates.PilePier
                            Me.Text = "Pile Pier Foundation Property"
                            HelpConnection.SetHelp(Me, HelpProvider1, 910, 1205)
                        Case Templates.Shaft
                            Me.Text = "Pile Shaft Foundation Property"
                            HelpConnection.SetHelp(Me, HelpProvider1, 918, 1207)
                    End Select
                    ShowSelectedModel()
                End If
            End If
        End If
        existingCollectionSelectionForm.Dispose()
        existingCollectionSelectionForm = Nothing
    End Sub

    ''' <summary>
    ''' Puts the model name on the template button, rebuilds the 3D view with a fresh camera fit,
    ''' then loads the property grid and the 2D image.
    ''' </summary>
    Private Sub ShowSelectedModel()
        tsTemplate.Text = BridgePierData.Name
        UpdateModel3DView(True)
        UpdateModel2DViewAndGrid()
    End Sub

    ''' <summary>
    ''' Regenerates SapModel from BridgePierData with the current mesh options and rebuilds the
    ''' scene; by default the current camera is kept.
    ''' </summary>
    Private Sub UpdateModel3DView(Optional resetEyeFocus As Boolean = False)
        SapModel = BridgePierData.GetModelForSAP(xApp.DisplayOptions.MeshOptions, ZenleLixSapModel, False)
        InitializeView3DViewFromModel(resetEyeFocus)
    End Sub

    Private Sub UpdateModel2DViewAndGrid()
        pgMain.SelectedObject = BridgePierData.SubPropertyObject
        ShowSelectedSubPropsImage()
    End Sub

    ''' <summary>
    ''' Pushes a grid edit back into the model and rebuilds the 3D view, but only for types derived
    ''' from BridgePierFrame, since IsSubclassOf is False for the base type itself. The grid is then
    ''' refreshed to show dependent values, and the selected row is restored afterwards.
    ''' </summary>
    Private Sub pgMain_PropertyValueChanged(s As Object, e As PropertyValueChangedEventArgs) Handles pgMain.PropertyValueChanged
        Dim obj As Object = BridgePierData
        If obj.GetType().IsSubclassOf(GetType(BridgePierFrame)) Then
            Dim bpf As BridgePierFrame = TryCast(obj, BridgePierFrame)
            If Not bpf Is Nothing Then
                bpf.UpdateMainObjectsFromProperties()
                UpdateModel3DView()
            End If
        End If
        Dim previousSelected = pgMain.SelectedGridItem
        pgMain.Refresh()
        pgMain.SelectedGridItem = previousSelected
    End Sub

    ''' <summary>
    ''' OK and Cancel set DialogResult for the caller before closing.
    ''' </summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
