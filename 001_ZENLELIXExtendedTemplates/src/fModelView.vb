' Shows a cable-stayed bridge model in a picture box through a DX11 rendering system, and lets the
' user rotate, pan and zoom it with the mouse and the toolbar. On load the form copies Bridge into
' m_Model, sets global units and display settings, and builds the renderer through
' UpdateModelAndView, StartRenderedView and InitializeSystem. InitializeSystem derives the camera,
' clip distances and walk step from the model bounds. It then converts the model's lines, its
' triangles and a generated floor into vertex arrays and loads them into the graphics buffers
' before the shaders. The wheel, button, move and paint handlers forward to the shared sys field
' and redraw, checking it first because it is Nothing before setup and after the form closes.
Imports ZENLELIX.CSINABase32
Imports ZENLELIX.ZenvoTia.DX11
Imports ZENLELIX.NAUtil
Imports ZENLELIX.NAUtil.Common

Public Class fModelView
    ''' <summary>
    ''' Must be assigned before the form loads, because the Load handler copies it into m_Model and
    ''' every geometry builder reads m_Model, not this field.
    ''' </summary>
    Public Bridge As cCableStayedBridgeTwoTowrs
    Public SAPModel As cSapModel
    Private m_Model As cObjectsModel
    Private m_OrthoView As Integer
    Private m_AperAngle As Double
    Private myDispSet As cDisplaySettingsPiping
    Private orthoView As Integer = 0
    Private aperAngle As Double
    Private myCurrentMouseX As Double = 0
    Private myCurrentMouseY As Double = 0

    ''' <summary>
    ''' Owns the renderer, its camera and its mouse mode; it is created in StartRenderedView,
    ''' replaced on reset and shut down and cleared on closing.
    ''' </summary>
    Private sys As ZENLELIX.ZenvoTia.DX11.System.System

#Region "Event Handling Methods"
    Private Sub fModelView_KeyDown(ByVal sender As System.Object, _
       ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyData = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub fMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Puts the five toolbar buttons on ToolStrip1 in this order before any of them is clicked.
        ToolStrip1.Items.AddRange(New ToolStripItem() {ToolReset, ToolZoomIn, ToolZoomOut, ToolRotate, ToolPan})

        ' Initialize Application
        Call InitializeApplication()
        ' Sets rotation as the default drag mode on the renderer that InitializeApplication has
        ' just created.
        Me.ToolRotate.PerformClick()
        'Update Model data and initialize DX11
        If sys Is Nothing Then
            ' This second attempt runs only when the first build left sys as Nothing, and any
            ' exception from it is swallowed so that the form still opens.
            Try
                Call UpdateModelAndView()
                If sys IsNot Nothing Then
                    sys.Enabled = True
                    sys.RenderFrame()
                End If
            Catch ex As Exception

            End Try

        End If
    End Sub

    Private Sub fMain_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Shuts the renderer down before the window goes away, then clears the field so that later
        ' paint or mouse events skip it.
        If sys IsNot Nothing Then sys.Shutdown()
        sys = Nothing
    End Sub

    '-----------------------------------------------------------------------------------------------------
    ' InitializeApplication
    ' Parametes: None
    ' Returns: None
    Private Sub InitializeApplication()

        ' Initialize API Support
        xApp.InitializeApplication(New ZenvoTia.cUnits With {.Length = ZenvoTia.cUnits.eLength.m, .Force = ZenvoTia.cUnits.eForce.N, .Temperature = ZenvoTia.cUnits.eTemperature.C})

        ' Set Model Variable
        m_Model = Me.Bridge

        ' Dispplay settings
        myDispSet = New cDisplaySettingsPiping
        ' Draws entities with their per-point colours, which the line and triangle builders read
        ' from Pt1.Color, Pt2.Color and Pt3.Color.
        myDispSet.UsePointColors = True
        myDispSet.DisplayedItem = Gr3D.eViewDisplayItemTypes.Load

        ' Set Global Display Settings to be used by Rendering functions
        xApp.DisplaySettings = myDispSet

        ' Update Model and View
        UpdateModelAndView()
    End Sub

    ''' <summary>
    ''' Focus is needed because WinForms delivers MouseWheel events only to the focused control.
    ''' </summary>
    Private Sub picMain_MouseEnter(sender As Object, e As EventArgs) Handles picMain.MouseEnter
        'Focus on the picturebox so that it can detec mouse activity
        picMain.Focus()
    End Sub

    ''' <summary>
    ''' Redraws from the renderer's current camera on every repaint, for example after the window is
    ''' uncovered or resized.
    ''' </summary>
    Private Sub picMain_Paint(sender As Object, e As PaintEventArgs) Handles picMain.Paint
        If sys IsNot Nothing Then
            sys.RenderFrame()
        End If

    End Sub

    ''' <summary>
    ''' The renderer turns the wheel delta into a zoom, and the frame is drawn at once so the change
    ''' shows without waiting for a repaint.
    ''' </summary>
    Private Sub picMain_MouseWheel(sender As Object, e As MouseEventArgs) Handles picMain.MouseWheel
        If sys IsNot Nothing Then
            sys.FormMouseWheel(sender, e)
            sys.RenderFrame()
        End If
    End Sub

    Private Sub picMain_MouseDown(sender As Object, e As MouseEventArgs) Handles picMain.MouseDown
        If sys IsNot Nothing Then
            sys.FormMouseDown(sender, e)
            sys.RenderFrame()
        End If
    End Sub


    ''' <summary>
    ''' Holding the middle button pans whatever toolbar mode is active: the current mode and its
    ''' fixed flag are saved, Pan is forced for this one move, and both are restored afterwards so
    ''' the toolbar choice survives.
    ''' </summary>
    Private Sub Picturebox1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMain.MouseMove

        If sys IsNot Nothing Then
            Dim tStr As String = sys.CurrentMouseMode
            Dim tBool As Boolean = sys.FixedMouseMode

            If e.Button = MouseButtons.Middle Then
                sys.CurrentMouseMode = "Pan"
                sys.FixedMouseMode = True
            End If

            sys.FormMouseMove(sender, e)
            sys.RenderFrame()

            sys.CurrentMouseMode = tStr
            sys.FixedMouseMode = tBool

        End If
    End Sub

    Private Sub picMain_MouseUp(sender As Object, e As MouseEventArgs) Handles picMain.MouseUp
        If sys IsNot Nothing Then
            sys.FormMouseUp(sender, e)
            sys.RenderFrame()
        End If
    End Sub
#End Region

#Region "Toolbar and Toolstrip Event handling"
    ''' <summary>
    ''' Passing True makes StartRenderedView shut down and rebuild the renderer, which restores the
    ''' camera computed from the model bounds.
    ''' </summary>
    Private Sub ToolReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolReset.Click
        UpdateModelAndView(True)

        'set rotate mode
        Me.ToolRotate.PerformClick()
    End Sub

    Private Sub ToolZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolZoomIn.Click
        ' Simulates a wheel step at the centre of picMain, so zooming uses the same code path as
        ' the mouse wheel; the positive delta zooms one way and the -1 in ToolZoomOut the other.
        Dim emArgs As New MouseEventArgs(MouseButtons.None, 0, ((picMain.Width) / 2), ((picMain.Height) / 2), 1)
        Call picMain_MouseWheel(picMain, emArgs)
    End Sub

    Private Sub ToolZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolZoomOut.Click
        Dim emArgs As New MouseEventArgs(MouseButtons.None, 0, ((picMain.Width) / 2), ((picMain.Height) / 2), -1)
        Call picMain_MouseWheel(picMain, emArgs)
    End Sub

    Private Sub ToolRotate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolRotate.Click
        ' The mode is set on sys itself, so it is lost whenever the renderer is rebuilt;
        ' ToolReset_Click reapplies it for that reason.
        sys.CurrentMouseMode = "DynamicRotation"
        sys.FixedMouseMode = True
    End Sub

    Private Sub ToolPan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolPan.Click
        sys.CurrentMouseMode = "Pan"
        sys.FixedMouseMode = True
    End Sub
#End Region
    'Create Bitmap from integer values
    Private Function GetImageWithFillColor1(inColor As Integer, Size As Integer) As Bitmap
        ' Fills a Size by Size bitmap pixel by pixel with one colour, for use as a solid texture.
        Dim img As New Bitmap(Size, Size)
        Dim nColor As Color = GetColorFromInteger(inColor)

        For y = 0 To Size - 1
            For x = 0 To Size - 1
                img.SetPixel(x, y, nColor)
            Next
        Next
        Return img
    End Function

    'Get Color from integer value
    Private Function GetColorFromInteger(InValue As Integer, Optional TransFactor As Integer = 255) As Color
        ' Splits a VB RGB value into three bytes: the high byte goes to blue and the low byte to
        ' red, which undoes RGB's packing. For example, RGB(119, 136, 153) equals 119 + 136*256 +
        ' 153*65536, giving intR 153, intG 136 and intB 119, and therefore FromArgb(255, 119, 136,
        ' 153).
        Dim lTemp As Double = InValue
        Dim TmpColor As Color

        Dim intR As Integer = Int(lTemp / 256 / 256)
        Dim lTemp1 As Double = lTemp - (intR * 256 * 256)
        Dim intG As Integer = Int(lTemp1 / 256)
        Dim intB As Integer = Int(lTemp1 - (intG * 256))
        ' The alpha is clamped to 0..255 because Color.FromArgb throws for values outside that
        ' range.
        If (TransFactor > 255) Then TransFactor = 255
        If (TransFactor < 0) Then TransFactor = 0
        TmpColor = Color.FromArgb(TransFactor, intB, intG, intR)
        Return TmpColor

    End Function

#Region "8. Initializing Native View Functions"


    'Start New Rendered view and initialize DX11 interfaces

    Private Sub StartRenderedView(Optional inRenewDx As Boolean = False)
        ' A one-element array that collects any error text from Run.
        Dim sErrs(0) As String

        ' A renderer is built only when none exists or when a rebuild is asked for, so repeated
        ' calls with the default argument leave the current view untouched.
        If sys Is Nothing OrElse inRenewDx = True Then
            ' Instantiate ZenleLixTS4System & 
            If sys IsNot Nothing Then sys.Shutdown()
            sys = New ZENLELIX.ZenvoTia.DX11.System.System
            'Initialize DX11 System
            If (InitializeSystem(sys)) Then
                sys.Enabled = True
                ' Run the model
                sys.Run(picMain, sErrs)
                ' RenderFrame
                sys.RenderFrame()
            Else
                ' If setup fails, the picture box is hidden, but sys keeps the new, uninitialised
                ' instance and is not reset to Nothing.
                picMain.Visible = False
            End If
        End If

    End Sub

    'Initialize Dx11 Interfaces like Renderer, shaders.
    Private Function InitializeSystem(ByRef ts As ZENLELIX.ZenvoTia.DX11.System.System) As Boolean
        ' sys is the only argument passed here by the one caller, so ts and sys are the same
        ' instance, and the SetWalkStep call below acts on it.
        Dim sErrs(0) As String
        ' Compute Bounds and Expland to 
        Dim tBds As Gr3D.sBounds3D

        ' The bounds are divided by xApp.CordFactor before SetView, so the eye and focus it
        ' produces are in the same units as the vertex data.
        tBds = m_Model.ComputeBounds
        Dim Fac As Double = 1 / xApp.CordFactor
        tBds.Scale(Fac, Fac, Fac)
        Me.myDispSet.ViewSetting.SetView(tBds)

        Dim tXSub As Double
        tXSub = -tBds.WidthX / 6
        Dim cFactor As Double = -tBds.WidthX / 3
        ' The walk step is based on twice the diagonal, taken before the 1.2 expansion; for a
        ' diagonal of 500 this gives minWk 1000 and a step of 10.
        Dim minWk As Double = tBds.DiagonalLength * 2
        ' The expanded bounds are used only by the floor builder below, which makes the floor
        ' larger than the model.
        tBds.ExpandShrink(1.2, 1.2, 1.2, False)

        FocusPosition = New SharpDX.Vector3(myDispSet.ViewSetting.Focus.X, myDispSet.ViewSetting.Focus.Y, myDispSet.ViewSetting.Focus.Z)
        EyePosition = New SharpDX.Vector3(myDispSet.ViewSetting.Eye.X, myDispSet.ViewSetting.Eye.Y, myDispSet.ViewSetting.Eye.Z)

        Dim imageBackGroudColor1 As Bitmap = GetImageWithFillColor1(RGB(119, 136, 153), 32)
        Dim imageBackGroudColor2 As Bitmap = GetImageWithFillColor1(RGB(100, 136, 180), 32)

        Dim imageBackWhColor As Bitmap = GetImageWithFillColor1(255, 32)
        Dim imageBackOrhColor As Bitmap = GetImageWithFillColor1(RGB(240, 240, 240), 32)

        'Initialize ts render
        Dim result As Boolean

        ' The setup steps run in a fixed order (configuration, window, input, graphics), and each
        ' later step runs only if the one before it succeeded; any failure leaves result False.
        If (Not ts.InitializeConfiguration("Dx view", picMain.Width, picMain.Height)) Then
            result = False
        Else
            ts.InitializeWindows(picMain)
            'Initialize input.
            If (Not ts.InitializeInput) Then
                result = False
            Else
                sErrs = New String(0) {}
                ' Initialize Graphics: 
                If (Not ts.InitializeGraphics(picMain, sErrs)) Then
                    result = False
                Else
                    'Initialize the graphics here.
                    Try
                        With ts.Graphics
                            ' The clip distances scale with the distance from the eye to the focus
                            ' point. For a distance of 1000 this gives near 10, depth 10000 and
                            ' zoom factor 10, so models of any size fit in the depth range.
                            Dim nRadius As Double = (EyePosition - FocusPosition).Length
                            ts.SetScreenNear(CSng(nRadius * 0.01))
                            ts.SetScreendepth(CSng(nRadius * 10))
                            ts.SetZoomFactor(CSng(nRadius * 0.01))

                            ' D3D must exist before the camera and before the geometry buffers
                            ' that follow are created on it.
                            .InitializeD3D(ts.Configuration, picMain.Handle, sErrs)

                            .InitializeCamera(EyePosition.X, EyePosition.Y, EyePosition.Z, FocusPosition.X, FocusPosition.Y, FocusPosition.Z)

                            'Initialize the Line Object with Line Data into Dx11 Graphics Buffers
                            Dim LineArr() As Graphics.Lines.ModelFormat = InitializeConnectionLines()
                            ' If m_Model is not the bridge type, the builder returns Nothing,
                            ' Length throws, and the Catch below makes the whole setup return
                            ' False.
                            If (LineArr.Length > 0) Then .InitializeFrameLines(LineArr, imageBackOrhColor)

                            'Initialize the Model with Triangle Data into Dx11 Graphics Buffers
                            InitializeConnectionUnShaddedArea()
                            ' Each triangle is sent with its own colour and normal; the grey
                            ' bitmap is passed as the texture argument.
                            Dim unShadedTriArr() As Graphics.UnShaddedNormalAreas.ModelFormat = InitializeConnectionUnShaddedArea()
                            If (unShadedTriArr.Length > 0) Then .InitializeUnShaddedNormalAreas(unShadedTriArr, imageBackOrhColor, "")
                            'Initialize the Floor Object with Triangle Data into Dx11 Graphics Buffers
                            Dim modelArr() As Graphics.Model.ModelFormat = IntiailizeModelFloor(tBds)
                            ' The floor is always created, from the expanded bounds, whatever the
                            ' model contains.
                            .InitializeFloorModel(modelArr, imageBackOrhColor)

                            'Initialize different shader for rendering
                            .InitializeLightShader(picMain.Handle)
                            .InitializeLight()
                            .InitializeSpotLightShader(picMain.Handle)
                            .InitializeSpotLight()
                            .InitializeColorShader(picMain.Handle)
                            .InitializeColorShaderW(picMain.Handle)
                            .InitializeColorNormalShader(picMain.Handle)
                            .InitializeColorNormal2Shader(picMain.Handle)
                            .InitializeTextureShader(picMain.Handle)
                            .InitializeReflectionShader(picMain.Handle)
                            .InitializeRenderTexture(picMain.Handle, ts.Configuration.Width, ts.Configuration.Height)
                            .InitializeDepthShader(picMain.Handle)
                            .InitializeShadowShader(picMain.Handle)
                            .InitializeColorShader(picMain.Handle)
                        End With

                        ' Set the Walk Step 
                        sys.SetWalkStep(minWk / 100)
                    Catch ex As Exception
                        ' Any exception during buffer or shader setup reports failure to
                        ' StartRenderedView instead of propagating.
                        Return False
                    End Try
                    result = True

                End If
            End If

        End If
        Return result
    End Function

    ''' <summary>
    ''' Reads the low byte as red, the middle byte as green and the next byte as blue. Anything
    ''' above 16777216 is treated as an alpha count, and Tfactor is returned by reference as 255
    ''' minus that count. For example, 16777471 gives AlpaVal 1 and a remainder of 255, so the
    ''' result is FromArgb(254, 255, 0, 0).
    ''' </summary>
    Friend Function ConvertIntegerToColor(ByVal InColor As Integer, Optional ByRef Tfactor As Integer = 255) As Color
        ConvertIntegerToColor = Nothing
        Try
            Dim iR As Integer
            Dim iG As Integer
            Dim iB As Integer

            If InColor < 0 Then
                Dim lVal1 As Long
                ' A negative input is moved into positive range by adding Int32.MaxValue, which
                ' cannot overflow, and is then split in the same way as the positive branch.
                lVal1 = (Int32.MaxValue + InColor)
                If lVal1 > 16777216 Then
                    Dim AlpaVal As Integer = Int(lVal1 / 256 / 256 / 256)
                    lVal1 = lVal1 - (AlpaVal * 256 * 256 * 256)
                    Tfactor = 255 - AlpaVal
                End If
                iB = Int(lVal1 / 256 / 256)
                Dim ltempVal2 As Double = lVal1 - (iB * 256 * 256)
                iG = Int(ltempVal2 / 256)
                iR = ltempVal2 - (iG * 256)
                If iR > 255 Then iR = 255
                If iG > 255 Then iG = 155
                If iB > 255 Then iB = 255
                Return Color.FromArgb(Tfactor, iR, iG, iB)
            Else
                ' For a negative InColor, the parameter is mostly handled by the branch above, so
                ' in this branch Abs leaves the value unchanged.
                InColor = Math.Abs(InColor)
                If InColor > 16777216 Then
                    Dim AlpaVal As Integer = Int(InColor / 256 / 256 / 256)
                    InColor = InColor - (AlpaVal * 256 * 256 * 256)
                    Tfactor = 255 - AlpaVal
                End If
                iB = Int(InColor / 256 / 256)
                Dim ltempVal2 As Double = InColor - (iB * 256 * 256)
                iG = Int(ltempVal2 / 256)
                iR = ltempVal2 - (iG * 256)
                If iR > 255 Then iR = 255
                If iG > 255 Then iG = 155
                If iB > 255 Then iB = 255

                Return Color.FromArgb(Tfactor, iR, iG, iB)
            End If
        Catch ex As Exception
            ' On any exception the function returns the default Color that was assigned at the
            ' start.
            Return ConvertIntegerToColor
        End Try

    End Function

    ' Collect some Entities into DX compatible entities and initialize different Dx11 objects (Lines, AREA etc)
    Private Function InitializeConnectionUnShaddedArea() As Graphics.UnShaddedNormalAreas.ModelFormat()

        ' Only the bridge type can supply triangles; for any other model the function returns
        ' Nothing.
        Dim MyConnDet As cCableStayedBridgeTwoTowrs
        If (TypeOf (m_Model) Is cCableStayedBridgeTwoTowrs) Then
            MyConnDet = CType(m_Model, cCableStayedBridgeTwoTowrs)
        Else
            Return Nothing
        End If

        ' Initialization

        Dim cnt1 As Integer

        Dim EntFrameArea As Gr3D.cGMEntities = MyConnDet.GetTriangles(myDispSet)

        cnt1 = EntFrameArea.Items.Count

        ' Sized for three vertices per entity. With zero entities, the bound -1 yields an empty
        ' array, which InitializeSystem skips because of its Length > 0 test.
        Dim modelArr As Graphics.UnShaddedNormalAreas.ModelFormat() = New Graphics.UnShaddedNormalAreas.ModelFormat(cnt1 * 3 - 1) {}
        Dim k As Integer = -1
        For ii As Integer = 0 To cnt1 - 1
            ' Entities that are not triangles add no vertices, so k counts only the triangle
            ' vertices that were written.
            If (TypeOf EntFrameArea(ii) Is Gr3D.cGMTriangle) Then
                Dim objFrameTri As Gr3D.cGMTriangle = CType(EntFrameArea(ii), Gr3D.cGMTriangle)

                k = k + 1
                With modelArr(k)
                    .x = objFrameTri.Pt1.X
                    .y = objFrameTri.Pt1.Y
                    .z = objFrameTri.Pt1.Z
                    .nx = objFrameTri.N1.X
                    .ny = objFrameTri.N1.Y
                    .nz = objFrameTri.N1.Z
                    ' Color.FromArgb(Integer) reads the value as packed ARGB, with red in bits 16
                    ' to 23. The channels are scaled to 0..1 by dividing by 255, and the alpha is
                    ' forced to opaque.
                    Dim tempClr1 As Color = System.Drawing.Color.FromArgb(objFrameTri.Pt1.Color)
                    Dim tmp1 As New SharpDX.Color4(tempClr1.R / 255.0, tempClr1.G / 255.0, tempClr1.B / 255.0, 1.0F)
                    .clr = tmp1
                End With

                k = k + 1
                With modelArr(k)
                    .x = objFrameTri.Pt2.X
                    .y = objFrameTri.Pt2.Y
                    .z = objFrameTri.Pt2.Z
                    .nx = objFrameTri.N2.X
                    .ny = objFrameTri.N2.Y
                    .nz = objFrameTri.N2.Z
                    Dim tempClr1 As Color = System.Drawing.Color.FromArgb(objFrameTri.Pt2.Color)
                    Dim tmp1 As New SharpDX.Color4(tempClr1.R / 255.0, tempClr1.G / 255.0, tempClr1.B / 255.0, 1.0F)
                    .clr = tmp1
                End With

                k = k + 1
                With modelArr(k)
                    .x = objFrameTri.Pt3.X
                    .y = objFrameTri.Pt3.Y
                    .z = objFrameTri.Pt3.Z
                    .nx = objFrameTri.N3.X
                    .ny = objFrameTri.N3.Y
                    .nz = objFrameTri.N3.Z
                    Dim tempClr1 As Color = System.Drawing.Color.FromArgb(objFrameTri.Pt3.Color)
                    Dim tmp1 As New SharpDX.Color4(tempClr1.R / 255.0, tempClr1.G / 255.0, tempClr1.B / 255.0, 1.0F)

                    .clr = tmp1
                End With
            End If
        Next ii

        If k > -1 Then
            ' Trims the unused slots left by entities that were not triangles; for example, 4
            ' entities of which 3 are triangles give 12 slots, k ends at 8, and 9 entries remain.
            ReDim Preserve modelArr(k)
        End If

        Return modelArr
    End Function


    ' Collect some Entities into DX compatible entities and initialize different Dx11 objects (Lines, MODEL etc)
    Private Function InitializeConnection() As Graphics.Model.ModelFormat()

        ' Builds the same triangle list as InitializeConnectionUnShaddedArea, but for the textured
        ' model format, with no colours.
        Dim MyConnDet As cCableStayedBridgeTwoTowrs
        If (TypeOf (m_Model) Is cCableStayedBridgeTwoTowrs) Then
            MyConnDet = CType(m_Model, cCableStayedBridgeTwoTowrs)
        Else
            Return Nothing
        End If

        ' Initialization

        Dim cnt1 As Integer

        Dim EntFrameArea As Gr3D.cGMEntities = MyConnDet.GetTriangles(myDispSet)

        cnt1 = EntFrameArea.Items.Count

        Dim modelArr As Graphics.Model.ModelFormat() = New Graphics.Model.ModelFormat(cnt1 * 3 - 1) {}
        Dim k As Integer = -1
        For ii As Integer = 0 To cnt1 - 1
            If (TypeOf EntFrameArea(ii) Is Gr3D.cGMTriangle) Then
                Dim objFrameTri As Gr3D.cGMTriangle = CType(EntFrameArea(ii), Gr3D.cGMTriangle)

                ' Vertices are written as Pt3, Pt2, Pt1, the reverse of the unshaded builder, so
                ' the winding is flipped. Texture coordinates (0,0), (1,0) and (0,1) map each
                ' triangle onto one corner of the texture.
                k = k + 1
                With modelArr(k)
                    .x = objFrameTri.Pt3.X
                    .y = objFrameTri.Pt3.Y
                    .z = objFrameTri.Pt3.Z
                    .nx = objFrameTri.N3.X
                    .ny = objFrameTri.N3.Y
                    .nz = objFrameTri.N3.Z
                    .tu = 0.0
                    .tv = 0.0
                End With

                k = k + 1
                With modelArr(k)
                    .x = objFrameTri.Pt2.X
                    .y = objFrameTri.Pt2.Y
                    .z = objFrameTri.Pt2.Z
                    .nx = objFrameTri.N2.X
                    .ny = objFrameTri.N2.Y
                    .nz = objFrameTri.N2.Z
                    .tu = 1.0
                    .tv = 0.0

                End With

                k = k + 1
                With modelArr(k)
                    .x = objFrameTri.Pt1.X
                    .y = objFrameTri.Pt1.Y
                    .z = objFrameTri.Pt1.Z
                    .nx = objFrameTri.N1.X
                    .ny = objFrameTri.N1.Y
                    .nz = objFrameTri.N1.Z
                    .tu = 0.0
                    .tv = 1.0
                End With
            End If
        Next ii

        If k > -1 Then
            ReDim Preserve modelArr(k)
        End If

        Return modelArr
    End Function

    ' Collect some Entities into DX compatible entities and initialize different Dx11 objects (Lines, MODEL etc)
    Private Function InitializeConnectionLines() As Graphics.Lines.ModelFormat()

        Dim MyConnDet As cCableStayedBridgeTwoTowrs
        If (TypeOf (m_Model) Is cCableStayedBridgeTwoTowrs) Then
            MyConnDet = CType(m_Model, cCableStayedBridgeTwoTowrs)
        Else
            Return Nothing
        End If

        ' Initialization
        Dim cnt1 As Integer

        ' modelFormat
        Dim EntFrameArea As Gr3D.cGMEntities = MyConnDet.GetLines(myDispSet)

        ' Counts the collection directly here, where the triangle builders use Items.Count.
        cnt1 = EntFrameArea.Count

        ' Two vertices per line entity, trimmed after the loop in the same way as the triangle
        ' arrays.
        Dim modelArr As Graphics.Lines.ModelFormat() = New Graphics.Lines.ModelFormat(cnt1 * 2 - 1) {}
        Dim k As Integer = -1
        For ii As Integer = 0 To cnt1 - 1
            If (TypeOf EntFrameArea(ii) Is Gr3D.cGMLine) Then
                Dim objLine As Gr3D.cGMLine = CType(EntFrameArea(ii), Gr3D.cGMLine)

                k = k + 1
                With modelArr(k)
                    .x = objLine.Pt1.X
                    .y = objLine.Pt1.Y
                    .z = objLine.Pt1.Z
                    Dim Tfactor As Integer = 255
                    ' Abs means the negative branch of ConvertIntegerToColor is never reached from
                    ' here. The alpha returned in Tfactor is ignored, because the Color4 below is
                    ' always opaque.
                    Dim clr As System.Drawing.Color = ConvertIntegerToColor(Math.Abs(objLine.Pt1.Color), Tfactor)
                    ' The channels are divided by 256, so a full channel of 255 becomes about
                    ' 0.996, not 1.0.
                    Dim tmp As New SharpDX.Color4(clr.R / 256, clr.G / 256, clr.B / 256, 1.0)
                    .clr = tmp
                End With

                k = k + 1
                With modelArr(k)
                    .x = objLine.Pt2.X
                    .y = objLine.Pt2.Y
                    .z = objLine.Pt2.Z
                    Dim Tfactor As Integer = 255
                    Dim clr As System.Drawing.Color = ConvertIntegerToColor(Math.Abs(objLine.Pt2.Color), Tfactor)
                    Dim tmp As New SharpDX.Color4(clr.R / 256, clr.G / 256, clr.B / 256, 1.0)
                    .clr = tmp
                End With
            End If
        Next ii

        If k > -1 Then
            ReDim Preserve modelArr(k)
        End If

        Return modelArr
    End Function

    'Collect some Entities into DX compatible entities and initialize different Dx11 objects (floor, MODEL etc)
    Private Function IntiailizeModelFloor(tB As Gr3D.sBounds3D) As Graphics.Model.ModelFormat()

        Dim myList As New List(Of strData2)
        ' This call must run before the loop below, because it sets totalFaces to the last vertex
        ' index (5), and the loop bound reads that value.
        Dim FloorVertArr2() As strData2 = GetVerticesForFloor(tB)

        ' With totalFaces at 5, this copies all six floor vertices.
        For i As Integer = 0 To totalFaces + 1 - 1
            myList.Add(FloorVertArr2(i))
        Next

        ' Copies position, normal and texture coordinates into the model format; the w component
        ' and the colour in strData2 are not carried over.
        Dim modelArr2 As Graphics.Model.ModelFormat() = New Graphics.Model.ModelFormat(myList.Count - 1) {}
        For ii As Integer = 0 To myList.Count - 1
            With modelArr2(ii)
                .x = myList(ii).pos.X
                .y = myList(ii).pos.Y
                .z = myList(ii).pos.Z
                .nx = myList(ii).norm.X
                .ny = myList(ii).norm.Y
                .nz = myList(ii).norm.Z
                .tu = myList(ii).tex.X
                .tv = myList(ii).tex.Y
            End With

        Next ii

        Return modelArr2
    End Function

    ' FloorVerticies Collection
    Structure strData2
        ''' <summary>
        ''' Position, with w set to 0 by the floor builder.
        ''' </summary>
        Public pos As SharpDX.Vector4
        Public norm As SharpDX.Vector3
        Public color As SharpDX.Vector4
        Public tex As SharpDX.Vector2
    End Structure

    'initialize floor vertices using bounds of entities in the model
    Private Function GetVerticesForFloor(tB As Gr3D.sBounds3D) As strData2()
        ' One face is two triangles, so the array holds 1*3*2 = 6 vertices.
        totalFaces = 1
        Dim vertexArray2(totalFaces * 3 * 2 - 1) As strData2
        Dim FloorTiling As Double = 1.0
        Dim vInd As Integer = -1
        Dim normalVector As New SharpDX.Vector3(0, 0, 1.0)

        normalVector.Normalize()
        Dim tColor As New SharpDX.Vector4(0.25, 0.25, 0.25, 1)
        Dim xVal1, yVal1, xVal2, yVal2 As Double
        ' Each extent is at least 1, so a flat or single-point model still gets a floor of
        ' non-zero size.
        Dim TDim As Double = Math.Max(Math.Abs(tB.MaxX - tB.MinX), 1)
        Dim YDim As Double = Math.Max(Math.Abs(tB.MaxY - tB.MinY), 1)

        ' Both margins take the larger extent, so the floor reaches the same distance past the
        ' model on every side.
        If TDim > YDim Then
            YDim = TDim
        Else
            TDim = YDim
        End If

        ' For X from 0 to 100 and Y from 0 to 20, both margins are 100, so the floor spans X from
        ' -100 to 200 and Y from -100 to 120.
        xVal1 = tB.MinX - TDim
        xVal2 = tB.MaxX + TDim
        yVal1 = tB.MinY - YDim
        yVal2 = tB.MaxY + YDim

        ' The floor lies in the plane of the lowest Z in the bounds, under the model.
        Dim zVal As Double = tB.MinZ
        ' Face1()
        ' FirstTriangle
        vInd = vInd + 1
        ' Both triangles, (x1,y1)-(x2,y1)-(x2,y2) and (x1,y1)-(x2,y2)-(x1,y2), wind
        ' counter-clockwise when seen from +Z, which matches the upward normal.
        vertexArray2(vInd).pos = New SharpDX.Vector4(xVal1, yVal1, zVal, 0.0)
        vertexArray2(vInd).norm = New SharpDX.Vector3(normalVector.X, normalVector.Y, normalVector.Z)
        vertexArray2(vInd).color = tColor
        ' Texture coordinates are world X and Y divided by FloorTiling, so with a tiling of 1.0
        ' the texture repeats once per unit of length.
        vertexArray2(vInd).tex = New SharpDX.Vector2((vertexArray2(vInd).pos.X / FloorTiling), (vertexArray2(vInd).pos.Y / FloorTiling))

        vInd = vInd + 1
        vertexArray2(vInd).pos = New SharpDX.Vector4(xVal2, yVal1, zVal, 0.0)
        vertexArray2(vInd).norm = New SharpDX.Vector3(normalVector.X, normalVector.Y, normalVector.Z)
        vertexArray2(vInd).color = tColor
        vertexArray2(vInd).tex = New SharpDX.Vector2((vertexArray2(vInd).pos.X / FloorTiling), (vertexArray2(vInd).pos.Y / FloorTiling))

        vInd = vInd + 1
        vertexArray2(vInd).pos = New SharpDX.Vector4(xVal2, yVal2, zVal, 0.0)
        vertexArray2(vInd).norm = New SharpDX.Vector3(normalVector.X, normalVector.Y, normalVector.Z)
        vertexArray2(vInd).color = tColor
        vertexArray2(vInd).tex = New SharpDX.Vector2(vertexArray2(vInd).pos.X / FloorTiling, vertexArray2(vInd).pos.Y / FloorTiling)


        ' Second Triangle
        vInd = vInd + 1
        vertexArray2(vInd).pos = New SharpDX.Vector4(xVal1, yVal1, zVal, 0.0)
        vertexArray2(vInd).norm = New SharpDX.Vector3(normalVector.X, normalVector.Y, normalVector.Z)
        vertexArray2(vInd).color = tColor
        vertexArray2(vInd).tex = New SharpDX.Vector2((vertexArray2(vInd).pos.X / FloorTiling), (vertexArray2(vInd).pos.Y / FloorTiling))

        vInd = vInd + 1
        vertexArray2(vInd).pos = New SharpDX.Vector4(xVal2, yVal2, zVal, 0.0)
        vertexArray2(vInd).norm = New SharpDX.Vector3(normalVector.X, normalVector.Y, normalVector.Z)
        vertexArray2(vInd).color = tColor
        vertexArray2(vInd).tex = New SharpDX.Vector2(vertexArray2(vInd).pos.X / FloorTiling, vertexArray2(vInd).pos.Y / FloorTiling)

        vInd = vInd + 1
        vertexArray2(vInd).pos = New SharpDX.Vector4(xVal1, yVal2, zVal, 0.0)
        vertexArray2(vInd).norm = New SharpDX.Vector3(normalVector.X, normalVector.Y, normalVector.Z)
        vertexArray2(vInd).color = tColor
        vertexArray2(vInd).tex = New SharpDX.Vector2(vertexArray2(vInd).pos.X / FloorTiling, vertexArray2(vInd).pos.Y / FloorTiling)

        ' Replaces the face count with the last index of the array (5), which is the value
        ' IntiailizeModelFloor uses as its loop bound.
        totalFaces = UBound(vertexArray2)
        Return vertexArray2
    End Function
    ''' <summary>
    ''' Shared between GetVerticesForFloor and IntiailizeModelFloor; after a build it holds the last
    ''' vertex index, not the number of faces.
    ''' </summary>
    Private totalFaces As Integer
#End Region

    ''' <summary>
    ''' Placeholder camera positions; InitializeSystem overwrites both from the view settings before
    ''' it uses them.
    ''' </summary>
    Private EyePosition As New SharpDX.Vector3(1200, 1200, 1300)
    Private FocusPosition As New SharpDX.Vector3(432, 432, 288)

    ''' <summary>
    ''' True calls UpdateModelAndView without a rebuild, so an existing renderer is only redrawn;
    ''' sys must already exist for RenderFrame. False calls the parameterless overload, which does
    ''' nothing.
    ''' </summary>
    Public Sub RefreshView(inRset As Boolean)
        If inRset = True Then
            UpdateModelAndView()
            sys.RenderFrame()
        Else
            RefreshView()
        End If

    End Sub

    Private Sub UpdateModelAndView(Optional inRenewDx As Boolean = False)

        ' Any exception from building the view is swallowed, so callers cannot tell whether sys
        ' was set up.
        Try
            StartRenderedView(inRenewDx)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub RefreshView()
    End Sub

End Class
