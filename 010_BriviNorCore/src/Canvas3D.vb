' Hosts a DirectX 11 viewer inside a PictureBox. The constructor sizes the control and
' InitializeSystem builds the rendering system ts, with its shaders, lights and labelled global
' axes. Callers place the camera with InitializeView3DEyeFocus, then push geometry through
' RenderSolids or RenderLinesAndAreas, which rebuild the scene from the stored eye and focus.
' Mouse events and the zoom helpers forward input to ts and end in RenderFrameOrBlankFrame. Render
' and input paths lock on ts and check CanRenderFrame first. Private routines compute a fitted
' perspective camera from a box and view angles.
Imports SharpDX
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.ZenvoTia.DX11
Imports ZENLELIX.NAUtil.Gr3D

#Region "Model Form"
Partial Friend Class Canvas3D
    Inherits PictureBox

    ''' <summary>
    ''' Becomes True only when InitializeSystem finishes every step. CanRenderFrame checks it, so
    ''' render and mouse paths do nothing after a failed or partial setup.
    ''' </summary>
    Private IsInitialized As Boolean = False
    ''' <summary>
    ''' Latches to True the first time geometry is supplied and is not set back to False in this
    ''' class. From then on RenderFrame is used instead of RenderFrameBlank, even if later calls
    ''' pass nothing.
    ''' </summary>
    Private HasModel As Boolean = False
    ''' <summary>
    ''' Camera target and eye kept between scene rebuilds. RenderSolids and RenderLinesAndAreas
    ''' re-place the camera at these each time they reload geometry.
    ''' </summary>
    Private FocusPosition As Vector3
    Private EyePosition As Vector3
    ''' <summary>
    ''' The rendering system; it is also the object that every render and input path locks on.
    ''' </summary>
    Private ts As DX11.System.System
    ''' <summary>
    ''' Threshold below which GetCameraDistance treats a box side as flat and GetViewDirection
    ''' treats a cross product as zero length.
    ''' </summary>
    Private tol As Double = 0.0001

#Region "Initialization"
    ''' <summary>
    ''' Sizes the control to 80% of the primary screen's working area and offsets it by 10%. A
    ''' 1920×1040 working area gives 1536×832 at (192, 104). The size is set before InitializeSystem
    ''' because the configuration is built from Width and Height.
    ''' </summary>
    Friend Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        Width = CInt(0.8 * Screen.PrimaryScreen.WorkingArea.Width)
        Height = CInt(0.8 * Screen.PrimaryScreen.WorkingArea.Height)
        Left = CInt(0.1 * Screen.PrimaryScreen.WorkingArea.Width)
        Top = CInt(0.1 * Screen.PrimaryScreen.WorkingArea.Height)
        InitializeSystem()
    End Sub

    ''' <summary>
    ''' Builds a fresh rendering system in a fixed order: configuration from the control size,
    ''' window hookup, input, graphics, Direct3D, lights and shaders, render texture, then the axes
    ''' and labels, the walk step, and finally Run and Enabled. Any failed step or exception leaves
    ''' IsInitialized False.
    ''' </summary>
    Friend Sub InitializeSystem()
        ' Cleared first so that, while rebuilding, CanRenderFrame reports False and paint or mouse
        ' events do not reach a half-built system.
        IsInitialized = False

        Try
            ts = New DX11.System.System

            With ts
                'Connect to PictureBox and Get Setting
                If Not .InitializeConfiguration("Dx view", Width, Height) Then
                    ' Early exits skip the final assignment, so IsInitialized stays False and
                    ' every guarded path becomes a no-op.
                    Exit Sub
                End If
                .InitializeWindows(Me)
                'Initialize Input
                If Not .InitializeInput() Then Exit Sub

                Dim Dummy As Double

                If Not .InitializeGraphics(Me) Then Exit Sub
                With .Graphics
                    .Clear()
                    'Initialize Direct3D
                    .InitializeD3D(ts.Configuration, Me.Handle)

                    'Initialize Color Shaders
                    ' Create the light shader object.
                    .InitializeLightShader(Me.Handle)

                    ' Initialize the light object.
                    .InitializeLight()

                    .InitializeSpotLightShader(Me.Handle)
                    .InitializeSpotLight()

                    .InitializeColorShader(Me.Handle)
                    .InitializeTextureShader(Me.Handle)
                    .InitializeReflectionShader(Me.Handle)

                    ' The render texture is sized from the configuration, which was built from the
                    ' control's Width and Height at setup time.
                    .InitializeRenderTexture(Me.Handle, ts.Configuration.Width, ts.Configuration.Height)
                    .InitializeDepthShader(Me.Handle)
                    .InitializeShadowShader(Me.Handle)

                    'Initialize Global axes
                    RenderGlobalAxes()
                    RenderGlobalAxesLabel()
                End With

                'Set walk step
                Dummy = cUnits.Factor.TemplateLengths(CType(xApplication.ObjectModel, cModel).DatabaseUnits.Length) / 10.0
                ' The walk step is one tenth of the value cUnits.Factor.TemplateLengths gives for
                ' the model's database length unit; a value of 1000 gives a step of 100.
                .SetWalkStep(Dummy)

                .Run(Me)
                .Enabled = True
            End With

            IsInitialized = True
        Catch ex As Exception
            ' Any exception from the setup chain, including the cast to cModel, is swallowed and
            ' leaves the viewer disabled instead of propagating.
            IsInitialized = False
        End Try
    End Sub
    ''' <summary>
    ''' Places the camera for a bounding box. The box goes through ExpandShrink with 0.15 on each
    ''' axis, the view settings derive a focus and eye from it, and the near plane, depth and zoom
    ''' factor all scale with the eye-to-focus distance.
    ''' </summary>
    Friend Sub InitializeView3DEyeFocus(inBounds As sBounds3D)  'Define focus and eye location
        inBounds.ExpandShrink(0.15, 0.15, 0.15, False)
        xApp.DisplaySettings.ViewSetting.SetView(inBounds)
        FocusPosition = New Vector3(xApp.DisplaySettings.ViewSetting.Focus.X,
                                    xApp.DisplaySettings.ViewSetting.Focus.Y,
                                    xApp.DisplaySettings.ViewSetting.Focus.Z)

        ' The eye's X and Z from the view settings are halved while Y is kept, so the stored eye
        ' differs from ViewSetting.Eye, and the distance below uses this adjusted eye.
        EyePosition = New Vector3(xApp.DisplaySettings.ViewSetting.Eye.X / 2.0,
                                  xApp.DisplaySettings.ViewSetting.Eye.Y,
                                  xApp.DisplaySettings.ViewSetting.Eye.Z / 2.0)

        Dim Distance = (EyePosition - FocusPosition).Length
        With ts
            ' With a distance of 200 the near plane is 2, the depth 2000 and the zoom factor 2, so
            ' depth is always 1000 times the near plane.
            .SetScreenNear(CSng(Distance * 0.01))
            .SetScreendepth(CSng(Distance * 10.0))
            .SetZoomFactor(CSng(Distance * 0.01))
        End With

    End Sub

    ''' <summary>
    ''' Shuts down the rendering system only when one was created; the reference itself is kept.
    ''' </summary>
    Friend Sub Close()
        If ts Is Nothing = False Then
            ts.Shutdown()
        End If
    End Sub
    ''' <summary>
    ''' Repaints through the same guarded path as every other redraw, so paints before a successful
    ''' setup draw nothing.
    ''' </summary>
    Private Sub MePaint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        RenderFrameOrBlankFrame()
    End Sub

    ''' <summary>
    ''' Loads a solid model into the scene and redraws. A Nothing or empty array leaves the existing
    ''' scene untouched and only redraws. A non-empty one clears the graphics, re-places the camera
    ''' at the stored eye and focus, and loads the model with a fixed-color 32×32 texture and the
    ''' floor hidden.
    ''' </summary>
    Friend Sub RenderSolids(inModel() As DX11.Graphics.Model.ModelFormat)
        'Initialize Bitmap
        Dim fgBitmap = GetImageWithFillColor1(RGB(119, 136, 153), 32)
        If IsInitialized = False Then Exit Sub
        SyncLock ts
            Dim HasNewModel = inModel IsNot Nothing AndAlso inModel.Count > 0
            If HasModel = False Then HasModel = HasNewModel
            If HasNewModel Then
                With ts.Graphics
                    .Clear()
                    .InitializeCamera(EyePosition.X, EyePosition.Y, EyePosition.Z,
                                      FocusPosition.X, FocusPosition.Y, FocusPosition.Z)

                    .InitializeOneModel(inModel, False, fgBitmap)
                    .DoNotShowFloor = True
                End With
            End If
            RenderFrameOrBlankFrame()
            ' DoEvents lets pending window messages, including paints, run before the lock is
            ' released. Those handlers take the same lock on the same thread, which SyncLock
            ' allows because Monitor locks are re-entrant.
            System.Windows.Forms.Application.DoEvents()

        End SyncLock
    End Sub

    ''' <summary>
    ''' Loads line and area geometry and redraws. Unlike RenderSolids it always clears and rebuilds,
    ''' even when every list is Nothing, and it always marks HasModel True. Each list element is one
    ''' array handed to the graphics as one batch. Model lines and frame lines share the darker
    ''' texture; areas use the light one.
    ''' </summary>
    Friend Sub RenderLinesAndAreas(modelLines As List(Of DX11.Graphics.Lines.ModelFormat()),
                                   frameLines As List(Of DX11.Graphics.Lines.ModelFormat()),
                                   areas As List(Of DX11.Graphics.UnShaddedAreas.ModelFormat()))
        If IsInitialized = False Then Exit Sub
        'Initialize Bitmap
        Dim fgBitmap = GetImageWithFillColor1(RGB(119, 136, 153), 32)
        Dim fgBitmapWhite = GetImageWithFillColor1(RGB(240, 240, 240), 32)

        SyncLock ts
            Dim HasNewModel = True
            If HasModel = False Then HasModel = HasNewModel
            If HasNewModel Then
                With ts.Graphics
                    .Clear()
                    .InitializeCamera(EyePosition.X, EyePosition.Y, EyePosition.Z,
                                      FocusPosition.X, FocusPosition.Y, FocusPosition.Z)

                    If modelLines IsNot Nothing Then
                        For i = 0 To modelLines.Count - 1
                            .InitializeLines(modelLines(i), fgBitmap)
                        Next i
                    End If
                    If frameLines IsNot Nothing Then
                        For i = 0 To frameLines.Count - 1
                            .InitializeFrameLines(frameLines(i), fgBitmap)
                        Next i
                    End If
                    If areas IsNot Nothing Then
                        For i = 0 To areas.Count - 1
                            .InitializeUnShaddedAreas(areas(i), fgBitmapWhite)
                        Next i
                    End If

                    .DoNotShowFloor = True
                End With
            End If
            RenderFrameOrBlankFrame()
            System.Windows.Forms.Application.DoEvents()
        End SyncLock
    End Sub

    ''' <summary>
    ''' Fills text slots 1 to 3 with the letters X, Y and Z in the same red, green and blue as the
    ''' axis lines. Each label sits at 30 units along its axis, 5 units past the 25-unit line ends.
    ''' ReDim with n = 3 makes indices 0 to 3, and slot 0 is left unfilled.
    ''' </summary>
    Private Sub RenderGlobalAxesLabel()
        Dim ddd = ts.Graphics
        With ddd
            .ClearDXTextData()
            Dim n = 3
            .DXNumberTexts = n

            ReDim .DXTextData(n)

            Dim I = 1
            .DXTextData(I).a1 = "X"
            ' ToOle turns the color into the OLE integer form that the text data stores.
            .DXTextData(I).color = ColorTranslator.ToOle(Drawing.Color.Red)
            .DXTextData(I).asize = 1.0
            .DXTextData(I).x1 = 30.0
            .DXTextData(I).y1 = 0.0
            .DXTextData(I).z1 = 0.0
            .DXTextData(I).x2 = 30.0
            .DXTextData(I).y2 = 0.0
            .DXTextData(I).z2 = 0.0
            .DXTextData(I).angle = 90.0
            .DXTextData(I).hAlign = 0
            .DXTextData(I).vAlign = 0

            I = 2
            .DXTextData(I).a1 = "Y"
            .DXTextData(I).color = ColorTranslator.ToOle(Drawing.Color.Green)
            .DXTextData(I).asize = 1.0
            .DXTextData(I).x1 = 0.0
            .DXTextData(I).y1 = 30.0
            .DXTextData(I).z1 = 0.0
            .DXTextData(I).x2 = 0.0
            .DXTextData(I).y2 = 30.0
            .DXTextData(I).z2 = 0.0
            .DXTextData(I).angle = 90.0
            .DXTextData(I).hAlign = 0
            .DXTextData(I).vAlign = 0

            I = 3
            .DXTextData(I).a1 = "Z"
            .DXTextData(I).color = ColorTranslator.ToOle(Drawing.Color.Blue)
            .DXTextData(I).asize = 1.0
            .DXTextData(I).x1 = 0.0
            .DXTextData(I).y1 = 0.0
            .DXTextData(I).z1 = 30.0
            .DXTextData(I).x2 = 0.0
            .DXTextData(I).y2 = 0.0
            .DXTextData(I).z2 = 30.0
            .DXTextData(I).angle = 90.0
            .DXTextData(I).hAlign = 0
            .DXTextData(I).vAlign = 0

        End With
    End Sub
    ''' <summary>
    ''' Builds the three axis lines as six vertices ordered origin, end, origin, end, origin, end.
    ''' They run 25 units along X, Y and Z and are colored red, green and blue through Color4 (red,
    ''' green, blue, alpha).
    ''' </summary>
    Private Sub RenderGlobalAxes()
        '********************************************* global axes
        'Define global axes lines data
        Dim glax(5) As DX11.Graphics.Lines.ModelFormat
        glax(0) = New DX11.Graphics.Lines.ModelFormat
        With glax(0)
            .x = 0.0F : .y = 0.0F : .z = 0.0F
            .clr = New Color4(1, 0, 0, 1)
        End With

        glax(1) = New DX11.Graphics.Lines.ModelFormat
        With glax(1)
            .x = 25.0F : .y = 0.0F : .z = 0.0F
            .clr = New Color4(1, 0, 0, 1)
        End With

        glax(2) = New DX11.Graphics.Lines.ModelFormat
        With glax(2)
            .x = 0.0F : .y = 0.0F : .z = 0.0F
            .clr = New Color4(0, 1, 0, 1)
        End With

        glax(3) = New DX11.Graphics.Lines.ModelFormat
        With glax(3)
            .x = 0.0F : .y = 25.0F : .z = 0.0F
            .clr = New Color4(0, 1, 0, 1)
        End With

        glax(4) = New DX11.Graphics.Lines.ModelFormat
        With glax(4)
            .x = 0.0F : .y = 0.0F : .z = 0.0F
            .clr = New Color4(0, 0, 1, 1)
        End With

        glax(5) = New DX11.Graphics.Lines.ModelFormat
        With glax(5)
            .x = 0.0F : .y = 0.0F : .z = 25.0F
            .clr = New Color4(0, 0, 1, 1)
        End With

        'Create global axes
        With ts.Graphics
            ' A blank 16×16 bitmap is passed as the texture argument.
            .InitializeLines(glax, New Bitmap(16, 16))
        End With
    End Sub

#End Region

#Region "Interactive Drawing Forms"
    ''' <summary>
    ''' Each mouse handler forwards the event to ts under the lock only when CanRenderFrame is True.
    ''' It then always calls RenderFrameOrBlankFrame, which repeats the check.
    ''' </summary>
    Private Sub MeMouseDown(sender As Object, e As MouseEventArgs) Handles Me.MouseDown
        If CanRenderFrame Then
            SyncLock ts
                ts.FormMouseDown(sender, e)
            End SyncLock
        End If
        RenderFrameOrBlankFrame()
    End Sub

    Private Sub MeMouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove
        If CanRenderFrame Then
            SyncLock ts
                ' Static locals keep, across calls, the mode that was active before a
                ' middle-button drag; Nothing means no restore is pending.
                Static tPastMouseMode As String = Nothing
                Static tPastFixedMode As Boolean = False
                ' Holding the middle button switches to Pan for the drag. The old mode is saved
                ' only when it is not already Pan, so repeated moves keep the original, and a drag
                ' started while already in Pan saves nothing.
                If e.Button = System.Windows.Forms.MouseButtons.Middle Then
                    If ts.CurrentMouseMode.Equals("Pan") = False Then
                        tPastMouseMode = ts.CurrentMouseMode
                        tPastFixedMode = ts.FixedMouseMode
                        ts.CurrentMouseMode = "Pan"
                        ts.FixedMouseMode = True
                    End If
                Else
                    ' The first move without the middle button restores the saved mode and fixed
                    ' flag. It then clears the saved mode so the restore happens once.
                    If tPastMouseMode IsNot Nothing Then
                        ts.CurrentMouseMode = tPastMouseMode
                        ts.FixedMouseMode = tPastFixedMode
                        tPastMouseMode = Nothing
                    End If

                End If
                ' The event is forwarded after the mode switch, so ts already sees Pan on the
                ' first middle-button move.
                ts.FormMouseMove(sender, e)
            End SyncLock
        End If
        RenderFrameOrBlankFrame()
    End Sub

    Private Sub MeMouseDoubleClick(sender As Object, e As MouseEventArgs) Handles Me.MouseDoubleClick
        If CanRenderFrame Then
            SyncLock ts
                ts.FormMouseDoubleClick(sender, e)
            End SyncLock
        End If
        RenderFrameOrBlankFrame()
    End Sub

    Private Sub MeMouseUp(sender As Object, e As MouseEventArgs) Handles Me.MouseUp
        If CanRenderFrame Then
            SyncLock ts
                ts.FormMouseUp(sender, e)
            End SyncLock
        End If
        RenderFrameOrBlankFrame()
    End Sub

    Private Sub MeMouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        If CanRenderFrame Then
            SyncLock ts
                ts.FormMouseWheel(sender, e)
            End SyncLock
        End If
        RenderFrameOrBlankFrame()
    End Sub

    ''' <summary>
    ''' Sends a synthetic left double-click at (0, 0) through the normal handler, then selects
    ''' dynamic rotation mode.
    ''' </summary>
    Friend Sub RestoreFullView()
        MeMouseDoubleClick(Me, New System.Windows.Forms.MouseEventArgs(Windows.Forms.MouseButtons.Left, 0, 0, 0, 0))
        Rotate()
    End Sub

    Friend Sub ZoomInOneStep()
        ' Zoom steps send a synthetic wheel event with delta +1 or −1 at the control's centre; an
        ' 800×600 control gives (400, 300).
        MeMouseWheel(Me, New System.Windows.Forms.MouseEventArgs(Windows.Forms.MouseButtons.Left, 0, CInt(Width / 2.0), CInt(Height / 2.0), 1))
    End Sub

    Friend Sub ZoomOutOneStep()
        MeMouseWheel(Me, New System.Windows.Forms.MouseEventArgs(Windows.Forms.MouseButtons.Left, 0, CInt(Width / 2.0), CInt(Height / 2.0), -1))
    End Sub

    ''' <summary>
    ''' Pan, Rotate and Walk set a mode string and fix it without redrawing, and they do nothing
    ''' before setup succeeds. The Pan string must match the one MeMouseMove compares against.
    ''' </summary>
    Friend Sub Pan()
        If CanRenderFrame Then
            SyncLock ts
                ts.CurrentMouseMode = "Pan"
                ts.FixedMouseMode = True
            End SyncLock
        End If
    End Sub

    Friend Sub Rotate()
        If CanRenderFrame Then
            SyncLock ts
                ts.CurrentMouseMode = "DynamicRotation"
                ts.FixedMouseMode = True
            End SyncLock
        End If
    End Sub

    Friend Sub Walk()
        If CanRenderFrame Then
            SyncLock ts
                ts.CurrentMouseMode = "Walk"
                ts.FixedMouseMode = True
            End SyncLock
        End If
    End Sub

    Friend Sub RefreshDisplayView()
        RenderFrameOrBlankFrame()
    End Sub

#End Region

#Region "Private Members"
    ''' <summary>
    ''' Draws the scene once geometry has ever been loaded, and a blank frame before that. Both
    ''' happen under the lock and only after a successful setup.
    ''' </summary>
    Private Sub RenderFrameOrBlankFrame()
        If CanRenderFrame() Then
            SyncLock ts
                If HasModel Then
                    ts.RenderFrame()
                Else
                    ts.RenderFrameBlank()
                End If
            End SyncLock
        End If
    End Sub
    ''' <summary>
    ''' Both checks are needed because ts is assigned before setup finishes and stays set when a
    ''' later step fails.
    ''' </summary>
    Private Function CanRenderFrame() As Boolean
        Return IsInitialized AndAlso ts IsNot Nothing
    End Function

    Private Sub SetFocusLocation3D(tB As sBounds3D)
        'Focus position      
        FocusPosition = New Vector3(tB.MidX(), tB.MidY(), tB.MidZ())
    End Sub
    ''' <summary>
    ''' Derives the eye distance as dist = dia / tan(30°), about 1.732 × dia, where dia is 95% of
    ''' the box diagonal. The eye looks from 15 degrees above horizontal at plan angle 215 degrees
    ''' from +X toward +Y. A diagonal of 100 gives dia 95, dist about 164.5, and an eye offset of
    ''' about (−130.2, −91.1, 42.6) from the box centre.
    ''' </summary>
    Private Sub SetEyeLocation3D(tB As sBounds3D)
        'Eye position
        Dim dia As Single, PersAngle As Double, dist As Double
        Dim tPlanAngle As Double, tElevAngle As Double
        dia = tB.DiagonalLength * 0.95
        PersAngle = (60 * Math.PI / 180)
        dist = dia / Math.Tan(PersAngle / 2)
        tElevAngle = 15 * Math.PI / 180.0
        tPlanAngle = 215 * Math.PI / 180.0

        Dim EyeX = tB.MidX() + dist * Math.Cos(tElevAngle) * Math.Cos(tPlanAngle)
        Dim EyeY = tB.MidY() + dist * Math.Cos(tElevAngle) * Math.Sin(tPlanAngle)
        Dim EyeZ = tB.MidZ() + dist * Math.Sin(tElevAngle)
        EyePosition = New Vector3(EyeX, EyeY, EyeZ)
    End Sub
    ''' <summary>
    ''' Returns a Size×Size bitmap filled pixel by pixel with the decoded color. A size of 32 means
    ''' 1024 SetPixel calls, and each render call builds its bitmaps anew.
    ''' </summary>
    Private Function GetImageWithFillColor1(inColor As Integer, Size As Integer) As Bitmap
        'Create a small bitmap
        Dim tBitmap = New Bitmap(Size, Size)

        Dim tColor = GetColorFromInteger(inColor)
        For i = 0 To Size - 1
            For j = 0 To Size - 1
                tBitmap.SetPixel(j, i, tColor)
            Next j
        Next i
        Return tBitmap
    End Function
    ''' <summary>
    ''' Decodes a VB RGB integer (red + 256·green + 65536·blue) by repeated division. For RGB(240,
    ''' 240, 240) = 15790320: blue = Int(15790320 / 65536) = 240, the remainder 61680 gives green =
    ''' Int(61680 / 256) = 240, and red = 61680 − 61440 = 240. TransFactor becomes the alpha,
    ''' clamped to 0–255.
    ''' </summary>
    Private Function GetColorFromInteger(InValue As Integer, Optional TransFactor As Integer = 255) As System.Drawing.Color
        Dim Blue, Green, Red As Integer
        'vb color encoded as B&h00ddggrr
        Dim TotVal As Double = InValue
        Dim dd = TotVal / 256.0 / 256.0
        Blue = Int(dd)
        Dim xx = TotVal - Blue * 256 * 256
        dd = xx / 256.0
        Green = Int(dd)
        dd = xx - Green * 256
        Red = Int(dd)
        If TransFactor > 255 Then TransFactor = 255
        If TransFactor < 0 Then TransFactor = 0
        GetColorFromInteger = System.Drawing.Color.FromArgb(TransFactor, Red, Green, Blue)
    End Function

    ''' <summary>
    ''' Computes a perspective camera that fits an axis-aligned box. Angles are converted to
    ''' radians, and GetCameraDistance returns the eye distance and the projected window. The window
    ''' is widened to the control's aspect ratio. Near and far planes, zoom, eye, focus and up
    ''' vector then go to ts before the projection matrix is built.
    ''' </summary>
    Private Sub SetProjectionMatrixParameters(ByVal AperAngle As Double, ByVal PlanAngle As Double, ByVal ElevationAngle As Double,
                                              ByVal MinX As Double, ByVal MaxX As Double, ByVal MinY As Double, ByVal MaxY As Double, ByVal MinZ As Double,
                                              ByVal MaxZ As Double, ByVal CameraUpX As Double, ByVal CameraUpY As Double, ByVal CameraUpZ As Double)
        'aperature angle is in degrees 
        'PlanAngle is clockwise from the positive x-axis in degrees
        'ElevationAngle is the 3D angle A ctually
        'upx,upy,upz current hard coded should be unit vector

        ' compute the camera distance such that the whole working volume is part of the
        ' view volume with tol percent to spare
        AperAngle = AperAngle * (Math.PI / 180) : PlanAngle = PlanAngle * (Math.PI / 180) : ElevationAngle = ElevationAngle * (Math.PI / 180)
        Dim WMinX As Double
        Dim WMaxX As Double
        Dim WMinY As Double
        Dim WMaxY As Double
        Dim dist As Double = GetCameraDistance(WMinX, WMaxX, WMinY, WMaxY, MinX, MaxX, MinY, MaxY, MinZ, MaxZ, PlanAngle, ElevationAngle, AperAngle)

        'Convert to View angle
        If (WMaxX - WMinX) / Me.Width > (WMaxY - WMinY) / Me.Height Then
            Dim WMidY = 0.5 * (WMaxY + WMinY)
            Dim dy = 0.5 * (WMaxX - WMinX) / Me.Width * Me.Height
            WMaxY = WMidY + dy
            WMinY = WMidY - dy
        Else
            Dim WMidX = 0.5 * (WMaxX + WMinX)
            Dim dx = 0.5 * (WMaxY - WMinY) / Me.Height * Me.Width
            WMaxX = WMidX + dx
            WMinX = WMidX - dx
        End If

        ' depth cueing locations are 10% drom the near plane and 10 times the distance
        ' from the near plane for soft color shift
        Dim tNearPane As Double = dist / 10.0
        Dim tfar As Double = dist * 100.0

        Dim tFocus As Double = (MaxX + MinX) / 2.0
        Dim tFocusY As Double = (MaxY + MinY) / 2.0
        Dim tFocusZ As Double = (MaxZ + MinZ) / 2.0
        ' The eye is placed dist along the view direction from the box centre, using the same plan
        ' and elevation formula as GetViewDirection.
        Dim tEyeX As Double = tFocus + dist * Math.Cos(ElevationAngle) * Math.Cos(PlanAngle)
        ' Zoom is control pixels per window unit in X; after the aspect fix, Y gives the same
        ' ratio.
        Dim zoomF As Double = Me.Width / (WMaxX - WMinX)

        Dim tEyeY As Double = tFocusY + dist * Math.Cos(ElevationAngle) * Math.Sin(PlanAngle)
        Dim tEyeZ As Double = tFocusZ + dist * Math.Sin(ElevationAngle)
        With ts
            .SetScreenNear(CSng(tNearPane))
            .SetScreendepth(CSng(tfar))
            .SetZoomFactor(CSng(zoomF))
            .OrthoView = 0
            .SetPerspective(True)

            .Graphics.InitializeCamera(CSng(tEyeX), CSng(tEyeY), CSng(tEyeZ),
                                 CSng(tFocus), CSng(tFocusY), CSng(tFocusZ))
            .Graphics.Camera.UpX = CSng(CameraUpX)
            .Graphics.Camera.UpY = CSng(CameraUpY)
            .Graphics.Camera.UpZ = CSng(CameraUpZ)
            .Graphics.Camera.Render()

            ' Converted back to degrees before being passed on, undoing the conversion at the
            ' start.
            AperAngle = AperAngle * (180.0 / Math.PI)
            .InitializeProjectionMatrix(Me, WMinX, WMinY, WMaxX, WMaxY, AperAngle)
        End With
    End Sub

    ''' <summary>
    ''' Works in coordinates centred on the box. Flat sides are padded, each corner is projected
    ''' onto the view axes, and the camera distance is the largest needed to keep every corner
    ''' within half the aperture of the view axis. The unpadded corners are then perspective-scaled
    ''' at that distance, and their X and Y spread is returned through the ByRef window arguments.
    ''' </summary>
    Private Function GetCameraDistance(ByRef WMinX As Double, ByRef WMaxX As Double, ByRef WMinY As Double, ByRef WMaxY As Double, ByVal xMin As Double, ByVal xMax As Double,
                                       ByVal yMin As Double, ByVal yMax As Double, ByVal zMin As Double, ByVal zMax As Double, ByVal PlanAngle As Double, ByVal ElevationAngle As Double, ByVal AperAngle As Double) As Double

        '--------------------------------------------------------------------------
        'Subroutine purpose:
        '   Finds the camera location along a line based on given viewing
        '   parameter so that the defined viewing volume is just covered by the eye
        '   and aperature angle.
        '
        'Subroutine arguments (* = changed during subroutine):
        '   WMinX*          = Minimum X coordinates of working area
        '   WMaxX*          = Maximum X coordinates of working area
        '   WMinY*          = Minimum Y coordinates of working area
        '   WMaxY*          = Maximum Y coordinates of working area
        '   xMin            = Minimum X coordinates of working volume
        '   xMax            = Maximum X coordinates of working volume
        '   yMin            = Minimum Y coordinates of working volume
        '   yMax            = Maximum Y coordinates of working volume
        '   zMin            = Minimum Z coordinates of working volume
        '   zMax            = Maximum Z coordinates of working volume
        '   PlanAngle       = View point plan angle and is in radians
        '   ElevationAngle  = View point elevation angle and is in radians
        '   AperAngle       = View aperature angle and is in radians
        '
        'GetCameraDistance (return value) - distance from the camera location
        '   and the center of the working volume.
        '-------------------------------------------------------------------------
        Dim i As Integer, j As Integer, k As Integer, l As Integer, bounds(3) As Double, distance As Double
        Dim BoundMin(3) As Double, BoundMax(3) As Double, F(3) As Double, CameraDistance As Double
        Dim x As Double, y As Double, z As Double
        Dim xp As Double, yp As Double, zp As Double
        Dim tCT(0) As Double, tST(0) As Double, tHT(0) As Double

        bounds(1) = xMax : BoundMin(1) = xMin
        bounds(2) = yMax : BoundMin(2) = yMin
        bounds(3) = zMax : BoundMin(3) = zMin

        'Get CameraDistance
        Call GetViewDirection(PlanAngle, ElevationAngle, tCT, tST, tHT)

        ' Padding for flat sides is 5% of the Z extent, falling back to Y, then X, then 1.0. For X
        ' 0–10, Y 0–20 and Z 5–5 the padding is 20 × 0.05 = 1, and Z becomes 4–6.
        distance = Math.Abs(bounds(3) - BoundMin(3)) * 0.05

        If distance = 0.0 Then distance = Math.Abs(bounds(2) - BoundMin(2)) * 0.05
        If distance = 0.0 Then distance = Math.Abs(bounds(1) - BoundMin(1)) * 0.05
        If distance = 0.0 Then distance = 1.0

        If Math.Abs(bounds(1) - BoundMin(1)) < tol Then
            bounds(1) = bounds(1) + distance
            BoundMin(1) = BoundMin(1) - distance
        End If
        If Math.Abs(bounds(2) - BoundMin(2)) < tol Then
            bounds(2) = bounds(2) + distance
            BoundMin(2) = BoundMin(2) - distance
        End If
        If Math.Abs(bounds(3) - BoundMin(3)) < tol Then
            bounds(3) = bounds(3) + distance
            BoundMin(3) = BoundMin(3) - distance
        End If


        ' Arrays are used from index 1. After this loop bounds and BoundMin hold offsets from the
        ' centre F, so X 0–10 becomes +5 and −5.
        For i = 1 To 3
            F(i) = (bounds(i) + BoundMin(i)) / 2.0            'get center of working volume

            bounds(i) = bounds(i) - F(i)
            BoundMin(i) = BoundMin(i) - F(i)
        Next i

        'First  find where to place the camera
        For j = 1 To 2
            ' Visits all eight corners of the padded, centred box.
            If j = 2 Then x = BoundMin(1) Else x = bounds(1)
            For k = 1 To 2
                If k = 2 Then y = BoundMin(2) Else y = bounds(2)
                For l = 1 To 2
                    If l = 2 Then z = BoundMin(3) Else z = bounds(3)
                    xp = x * tCT(1) + y * tCT(2) + z * tCT(3)
                    yp = x * tST(1) + y * tST(2) + z * tST(3)
                    zp = x * tHT(1) + y * tHT(2) + z * tHT(3)
                    ' zp is the corner's depth toward the eye and Sqrt(xp² + yp²) its distance r
                    ' off the view axis. An eye at zp + r / tan(aperture / 2) sees the corner
                    ' exactly at the cone edge. With a 60° aperture, r = 10 and zp = 5, the result
                    ' is about 5 + 17.3 = 22.3.
                    distance = zp + (Math.Sqrt(xp * xp + yp * yp) / Math.Tan(AperAngle / 2))
                    'only the maximum distance of all points is the correct one
                    If CameraDistance < distance Then CameraDistance = distance
                    ' Keeps the eye at least 1% beyond each corner's depth along the view axis.
                    ' CameraDistance starts at 0, so the result is never below 0.
                    If CameraDistance < 1.01F * zp Then CameraDistance = 1.01F * zp
                Next l
            Next k
        Next j

        'Convert to camera space (view point)

        Dim tX(8) As Double, tY(8) As Double, tZ(8) As Double, TP(8) As Double, tTY(8) As Double, tTZ(8) As Double, tH(8) As Double
        Dim Ind As Integer

        ' These eight corners use the original bounds, so the padding affects only the distance,
        ' not the window.
        tX(1) = xMin : tY(1) = yMin : tZ(1) = zMin
        tX(2) = xMax : tY(2) = yMin : tZ(2) = zMin
        tX(3) = xMax : tY(3) = yMax : tZ(3) = zMin
        tX(4) = xMin : tY(4) = yMax : tZ(4) = zMin

        tX(5) = xMin : tY(5) = yMin : tZ(5) = zMax
        tX(6) = xMax : tY(6) = yMin : tZ(6) = zMax
        tX(7) = xMax : tY(7) = yMax : tZ(7) = zMax
        tX(8) = xMin : tY(8) = yMax : tZ(8) = zMax

        For Ind = 1 To 8

            ' Shifts the corner by the centre F and expresses it in the view axes.
            Call SetPerspectiveCoor(F(1), F(2), F(3), tCT, tST, tHT, tX(Ind), tY(Ind), tZ(Ind), TP(Ind), tTY(Ind), tTZ(Ind), tH(Ind))
            'set the perspective view
            If CameraDistance > 0.0 Then
                ' Scales by D / (D − depth), so corners nearer the eye spread wider; D = 100 and
                ' depth 20 give 1.25. A corner within 0.00001 of the eye depth, or beyond it, gets
                ' a large fixed factor instead of a division by zero or a sign flip.
                If CameraDistance - tTZ(Ind) > 0.00001 Then tH(Ind) = CameraDistance / (CameraDistance - tTZ(Ind)) _
                                                    Else tH(Ind) = 99999.99999999999
                TP(Ind) = TP(Ind) * tH(Ind) : tTY(Ind) = tTY(Ind) * tH(Ind)
            Else
                tH(Ind) = 1
            End If
        Next

        ' The window is the bounding rectangle of the eight projected corners, seeded from corner
        ' 1.
        WMinX = TP(1) : WMaxX = TP(1) : WMinY = tTY(1) : WMaxY = tTY(1)
        For Ind = 2 To 8
            If TP(Ind) < WMinX Then WMinX = TP(Ind)
            If TP(Ind) > WMaxX Then WMaxX = TP(Ind)
            If tTY(Ind) < WMinY Then WMinY = tTY(Ind)
            If tTY(Ind) > WMaxY Then WMaxY = tTY(Ind)
        Next

        Return CameraDistance
    End Function
    ''' <summary>
    ''' Moves the point so that xf, yf, zf is the origin, then takes dot products with the three
    ''' view axes.
    ''' </summary>
    Private Sub SetPerspectiveCoor(ByVal xf As Double, ByVal yf As Double, ByVal zf As Double,
                               ByVal ct() As Double, ByVal st() As Double, ByVal ht() As Double, ByRef x As Double,
                               ByRef y As Double, ByRef z As Double, ByRef xp As Double, ByRef yp As Double, ByRef zp As Double, ByRef H As Double)

        'set the point coordinates in the perspective view Notes 1) the origin is at xf,yf,zf in the (ct, st, ht) area
        '                                      2) the computation is performed in a new local area which is defined by
        '                                         (ct, st, ht)

        With ts
            Dim dx = x - xf : Dim dy = y - yf : Dim dz = z - zf
            xp = dx * ct(1) + dy * ct(2) + dz * ct(3)
            yp = dx * st(1) + dy * st(2) + dz * st(3)
            zp = dx * ht(1) + dy * ht(2) + dz * ht(3)
        End With
    End Sub
    ''' <summary>
    ''' Builds an orthonormal view frame from plan and elevation angles: SaveMem points from the
    ''' focus toward the eye, V is horizontal, and W is the in-plane up axis. With pa = 0 and EA = 0
    ''' the result is CT = (0, 1, 0), st = (0, 0, 1) and ht = (1, 0, 0). Arrays are resized to 0–3
    ''' and used from index 1.
    ''' </summary>
    Public Sub GetViewDirection(ByRef pa As Double, ByRef EA As Double, ByRef CT() As Double, ByRef st() As Double, ByRef ht() As Double)
        'get the view direction unit vectors [CT] from world to perspective views
        'pA is the plan angle in RADIANS while EA is the elevation angle in RADIANS
        Dim i As Integer
        Dim j As Integer
        Dim V(3) As Double
        Dim W(3) As Double
        Dim SaveMem(3) As Double
        Dim A1(3, 3) As Double

        ReDim CT(3) : ReDim st(3) : ReDim ht(3)

        ' get the unit vector associated to the viewpoint based on input angles
        SaveMem(1) = Math.Cos(pa) * Math.Cos(EA)
        SaveMem(2) = Math.Sin(pa) * Math.Cos(EA)
        SaveMem(3) = Math.Sin(EA)

        ' get the V unit vector that is on the view plane and is in the plane K=o
        ' this vector is always on the horizontal plane
        W(1) = 0.0 : W(2) = 0.0 : W(3) = 1.0
        ' The reference up flips when cos(EA) is negative, which keeps V on the same side when the
        ' elevation passes beyond 90 degrees.
        If Math.Cos(EA) < 0.0 Then W(3) = -1.0
        ' When the view is straight up or down the cross product falls below tol, so V is taken
        ' directly as the horizontal perpendicular of the plan angle.
        If Not CrossProduct(W, SaveMem, V, tol) Then
            V(1) = -Math.Sin(pa) : V(2) = Math.Cos(pa) : V(3) = 0.0
        End If

        ' get the U unit vector that is on the view plane
        Call CrossProduct(SaveMem, V, W, tol)
        ' W is rebuilt as SaveMem × V and SaveMem as V × W, making the three vectors mutually
        ' perpendicular unit vectors.
        Call CrossProduct(V, W, SaveMem, tol)

        For i = 1 To 3
            For j = 1 To 3
                A1(i, j) = 0.0
            Next j
        Next i
        ' A1 is the identity, so the loop copies V, W and SaveMem into CT, st and ht unchanged.
        A1(1, 1) = 1.0 : A1(2, 2) = 1.0 : A1(3, 3) = 1.0

        For i = 1 To 3
            'get direction factors in the new system i,j,k
            CT(i) = V(1) * A1(i, 1) + V(2) * A1(i, 2) + V(3) * A1(i, 3)
            st(i) = W(1) * A1(i, 1) + W(2) * A1(i, 2) + W(3) * A1(i, 3)
            ht(i) = SaveMem(1) * A1(i, 1) + SaveMem(2) * A1(i, 2) + SaveMem(3) * A1(i, 3)
        Next i
    End Sub  ' pA is the plan angle in RADIANS while EA is the elevation angle in RADIANS
    ''' <summary>
    ''' Computes c = a × B on indices 1 to 3. If the length is at least CPtol it normalises c and
    ''' returns True; otherwise c keeps the short, unnormalised result and the function returns
    ''' False.
    ''' </summary>
    Private Function CrossProduct(ByRef a() As Double, ByRef B() As Double, ByRef c() As Double, ByRef CPtol As Double) As Boolean
        'Cross product routine for other routines to minimize (not execute in line)
        '   a() is first vector.
        '   B() is second vector
        '   c() is cross product of vectors a and B
        '   CPtol is positive minimum precision as a decimal ratio.
        'SUBROUTINE PARAMETERS CHANGED DURING ROUTINE *
        CrossProduct = False
        c(1) = a(2) * B(3) - a(3) * B(2)
        c(2) = a(3) * B(1) - a(1) * B(3)
        c(3) = a(1) * B(2) - a(2) * B(1)
        Dim acx = Math.Sqrt(c(1) * c(1) + c(2) * c(2) + c(3) * c(3))
        If acx >= CPtol Then
            c(1) = c(1) / acx
            c(2) = c(2) / acx
            c(3) = c(3) / acx
            CrossProduct = True
        End If
    End Function
#End Region

End Class
#End Region
