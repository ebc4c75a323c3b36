' Shows a cable-stayed bridge model in a DirectX 11 view drawn into picMain, and turns toolbar
' clicks and mouse input on that control into camera actions. On form load the model is assigned,
' display settings are created, and StartRenderedView builds the rendering system.
' InitializeSystem configures it from the model's bounds and uploads three vertex sets: the bridge
' lines, the colored triangles and a floor quad. Each of these comes from a converter that turns
' model points and packed integer colors into SharpDX vertex records. Every mouse handler forwards
' the event to sys and then redraws a frame.
Imports ZENLELIX.CSINABase32
Imports ZENLELIX.ZenvoTia
Imports SharpDX
Public Class fModelView
    ''' <summary>
    ''' Must be set before the form loads, because InitializeApplication copies it into m_Model and
    ''' every geometry builder reads m_Model.
    ''' </summary>
    Public Bridge As cCableStayedBridgeTwoTowrs
    Public SAPModel As cModelForSAP
    ''' <summary>
    ''' Holds the model that bounds and geometry come from; the builders draw only when it is a
    ''' cCableStayedBridgeTwoTowrs.
    ''' </summary>
    Private m_Model As cObjectsModel
    Private dx As Object
    Private m_OrthoView As Integer
    Private m_AperAngle As Double
    ''' <summary>
    ''' Assigned to xApp.DisplaySettings and passed to GetLines and GetTriangles, so a change here
    ''' changes both the camera setup and the extracted geometry.
    ''' </summary>
    Private myDispSet As cDisplaySettingsPiping
    ''' <summary>
    ''' Set to True, so the branches for the older mouse-tool path run only if this value is
    ''' changed.
    ''' </summary>
    Dim UseDirectX11Code As Boolean = True
    Dim orthoView As Integer = 0
    Dim aperAngle As Double
    'for mouse move calculation
    Dim myCurrentMouseX As Double = 0
    Dim myCurrentMouseY As Double = 0
    ''' <summary>
    ''' Set to Nothing until StartRenderedView creates it, and replaced when a renew is requested;
    ''' each handler checks it for Nothing before use.
    ''' </summary>
    Private sys As ZENLELIX.ZenvoTia.DX11.System.System
    ''' <summary>
    ''' These starting values are overwritten from the view settings in InitializeSystem before the
    ''' camera is created.
    ''' </summary>
    Private EyePosition As New SharpDX.Vector3(1200, 1200, 1300)
    Private FocusPosition As New SharpDX.Vector3(432, 432, 288)
    ''' <summary>
    ''' Written by GetVerticesForFloor and read by IntiailizeModelFloor, so the floor vertices must
    ''' be generated before they are copied.
    ''' </summary>
    Private totalFaces As Integer


    ''' <summary>
    ''' InitializeApplication already tries to build sys; this handler builds it again only when
    ''' that first try left sys as Nothing, and it always renders a frame once sys exists.
    ''' </summary>
    Private Sub fMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        InitializeApplication()
        If UseDirectX11Code Then
            If sys Is Nothing Then
                'a renew of model is mandatory under DirectX11 data flow, otherwise it does not work
                Try
                    ' Any exception here is swallowed, so a failed start leaves the form open with
                    ' no rendering.
                    UpdateModelAndView()
                    If Not sys Is Nothing Then
                        sys.Enabled = True
                        sys.RenderFrame()
                    End If

                Catch ex As System.Exception
                End Try
            Else
                If Not sys Is Nothing Then
                    sys.Enabled = True
                    sys.RenderFrame()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Releases the DirectX resources held by sys; errors during shutdown are ignored so that
    ''' closing is never blocked.
    ''' </summary>
    Private Sub fMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If Not sys Is Nothing Then
                sys.Shutdown()
            End If
        Catch ex As System.Exception
        End Try
    End Sub

    ''' <summary>
    ''' The units set here are inch, kip and Celsius. Bridge must already hold the model, because
    ''' the view build at the end reads m_Model right away.
    ''' </summary>
    Private Sub InitializeApplication()
        ZENLELIX.NAUtil.Common.xApp.InitializeApplication(New ZENLELIX.ZenvoTia.cUnits With {.Length = ZENLELIX.ZenvoTia.cUnits.eLength.inch, .Force = ZENLELIX.ZenvoTia.cUnits.eForce.kip, .Temperature = ZENLELIX.ZenvoTia.cUnits.eTemperature.C})
        m_Model = Bridge
        myDispSet = New ZENLELIX.CSINABase32.cDisplaySettingsPiping
        xApp.DisplaySettings = myDispSet
        UpdateModelAndView()
    End Sub
    ''' <summary>
    ''' Both branches focus picMain, which lets the control receive mouse-wheel events once the
    ''' pointer is over it.
    ''' </summary>
    Private Sub picMain_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles picMain.MouseEnter
        If UseDirectX11Code = True Then
            picMain.Focus()
        Else
            picMain.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Repaints from the existing GPU state only; nothing is rebuilt here.
    ''' </summary>
    Private Sub picMain_Paint(sender As Object, e As PaintEventArgs) Handles picMain.Paint
        If Not sys Is Nothing Then
            sys.RenderFrame()
        End If
    End Sub

    ''' <summary>
    ''' Also called directly by the zoom buttons with made-up event arguments.
    ''' </summary>
    Private Sub picMain_MouseWheel(ByVal sender As Object, ByVal e As MouseEventArgs) Handles picMain.MouseWheel
        If Not sys Is Nothing Then
            sys.FormMouseWheel(sender, e)
            sys.RenderFrame()
        End If

    End Sub

    Private Sub picMain_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles picMain.MouseDown
        If Not sys Is Nothing Then
            sys.FormMouseDown(sender, e)
            sys.RenderFrame()
        End If
    End Sub

    Private Sub Picturebox1_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles picMain.MouseMove
        If Not sys Is Nothing Then
            sys.FormMouseMove(sender, e)
            sys.RenderFrame()
        End If
    End Sub

    Private Sub picMain_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles picMain.MouseUp
        If Not sys Is Nothing Then
            sys.FormMouseUp(sender, e)
            sys.RenderFrame()
        End If
    End Sub

    ''' <summary>
    ''' Forces sys to be shut down and rebuilt, so the camera returns to the view derived from the
    ''' model bounds.
    ''' </summary>
    Private Sub ToolReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolReset.Click
        UpdateModelAndView(True)
    End Sub
    Private Sub ToolZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolZoomIn.Click
        ' Sends a wheel delta of +1 at the center of picMain (for example 200,150 on a 400 by 300
        ' control); the zoom-out button sends -1 the same way.
        Dim tME As New System.Windows.Forms.MouseEventArgs(MouseButtons.None, 0, picMain.Width / 2, picMain.Height / 2, 1)
        Call picMain_MouseWheel(picMain, tME)
    End Sub
    Private Sub ToolZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolZoomOut.Click
        Dim tME As New System.Windows.Forms.MouseEventArgs(MouseButtons.None, 0, picMain.Width / 2, picMain.Height / 2, -1)
        Call picMain_MouseWheel(picMain, tME)
    End Sub
    ''' <summary>
    ''' In the DirectX 11 path the mode is fixed, so later drags rotate until another mode is
    ''' chosen; sys must not be Nothing here.
    ''' </summary>
    Private Sub ToolRotate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolRotate.Click
        If UseDirectX11Code Then
            ' The mode is picked by this exact string, which sys compares.
            sys.CurrentMouseMode = "DynamicRotation"
            sys.FixedMouseMode = True
        Else
            xApp.CurrentMouseTool = eMouseToolTypes.Camera
        End If
    End Sub
    Private Sub ToolPan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolPan.Click
        If UseDirectX11Code Then
            sys.CurrentMouseMode = "Pan"
            sys.FixedMouseMode = True
        Else
            xApp.CurrentMouseTool = eMouseToolTypes.Pan
        End If
    End Sub

    ''' <summary>
    ''' Returns a Size by Size bitmap filled pixel by pixel with one color; these bitmaps serve as
    ''' flat textures for the rendered geometry.
    ''' </summary>
    Private Function GetImageWithFillColor1(ByVal inColor As Integer, ByVal Size As Integer) As Bitmap
        Dim bOut As New Bitmap(Size, Size)
        Dim i As Integer
        Dim j As Integer

        Dim cOut As System.Drawing.Color
        cOut = GetColorFromInteger(inColor)
        For i = 0 To Size - 1
            For j = 0 To Size - 1
                bOut.SetPixel(j, i, cOut)
            Next
        Next
        Return bOut
    End Function
    ''' <summary>
    ''' Splits an integer packed as red plus green times 256 plus blue times 65536. For example,
    ''' RGB(119,136,153) equals 10061943, which gives b=153, then remainder 34935, g=136 and r=119.
    ''' </summary>
    Private Function GetColorFromInteger(ByVal InValue As Integer, Optional ByVal TransFactor As Integer = 255) As System.Drawing.Color
        Dim r As Integer
        Dim g As Integer
        Dim b As Integer
        Dim iValue As Double
        Dim i As Double

        iValue = CDbl(InValue)

        ' The division and Int take the blue byte from the top; the remainder gives green and then
        ' red.
        b = Int(iValue / 256 / 256)
        i = iValue - b * 256 * 256
        g = Int(i / 256)
        r = Int(i - g * 256)
        ' The alpha value is clamped to the range 0 to 255 before the Color is built.
        If TransFactor > 255 Then TransFactor = 255
        If TransFactor < 0 Then TransFactor = 0

        Return System.Drawing.Color.FromArgb(TransFactor, r, g, b)
    End Function

    ''' <summary>
    ''' Builds sys only when there is none yet or when a renew is requested. An existing sys is shut
    ''' down before its replacement is created.
    ''' </summary>
    Private Sub StartRenderedView(Optional ByVal inRenewDx As Boolean = False)

        Dim strErr(0) As String

        ' renew of sys and its DX device directx11 is necessary otherwise the device can not be read at mosf of time
        If (sys Is Nothing) OrElse inRenewDx Then
            ' Releases the old device before a new one is created.
            If Not sys Is Nothing Then sys.Shutdown()
            sys = New ZENLELIX.ZenvoTia.DX11.System.System

            ' Start DirectX and run
            If InitializeSystem(sys) Then
                sys.Enabled = True
                ' Run attaches the system to picMain and reports its errors in strErr.
                sys.Run(Me.picMain, strErr)
                sys.RenderFrame()
            Else
                ' When setup fails, the control is hidden so no half-initialized surface is shown.
                picMain.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' When called from StartRenderedView, ts and sys are the same object, so the closing
    ''' SetWalkStep call on sys reaches the instance being set up. The method returns False as soon
    ''' as a required step fails.
    ''' </summary>
    Private Function InitializeSystem(ByRef ts As ZENLELIX.ZenvoTia.DX11.System.System) As Boolean
        Dim strErr(0) As String
        ' This call sits outside the Try, so an exception here reaches the empty Catch in
        ' UpdateModelAndView instead of returning False.
        Dim tBound As NAUtil.Gr3D.sBounds3D = m_Model.ComputeBounds
        ' The bounds are divided by xApp.CordFactor, which puts them in the same scale as the
        ' camera and the floor.
        Dim tScale As Double = 1 / xApp.CordFactor
        tBound.Scale(tScale, tScale, tScale)

        ' Derives eye and focus from the scaled bounds; FocusPosition and EyePosition are read
        ' back from these values below.
        myDispSet.ViewSetting.SetView(tBound)

        Dim tXCenter As Double
        Dim tYCenter As Double
        Dim tDiameter As Double

        tXCenter = tBound.WidthX / 2
        tYCenter = tBound.AverageSize()
        ' Twice the bounds diagonal; for example, a diagonal of 500 gives 1000 and, at the end, a
        ' walk step of 10.
        tDiameter = tBound.DiagonalLength * 2


        ' Changes tBound by a factor of 1.2 after the camera view was set from it, so only the
        ' floor built below uses the changed bounds.
        tBound.ExpandShrink(1.2, 1.2, 1.2, False)
        FocusPosition = New Vector3(myDispSet.ViewSetting.Focus.X, myDispSet.ViewSetting.Focus.Y, myDispSet.ViewSetting.Focus.Z)
        EyePosition = New Vector3(myDispSet.ViewSetting.Eye.X, myDispSet.ViewSetting.Eye.Y, myDispSet.ViewSetting.Eye.Z)

        ' Only tFrameLineImage is passed on below; the other three bitmaps are created and left
        ' unused.
        Dim tUnShaddedImage1 As Bitmap = GetImageWithFillColor1(RGB(119, 136, 153), 32) 'light Slate Gray
        Dim tUnShaddedImage2 As Bitmap = GetImageWithFillColor1(RGB(100, 136, 180), 32) 'light Slate Gray old
        ' 255 decodes as r=255, g=0, b=0 in GetColorFromInteger.
        Dim tUnShaddedImage3 As Bitmap = GetImageWithFillColor1(255, 32)
        Dim tFrameLineImage As Bitmap = GetImageWithFillColor1(RGB(240, 240, 240), 32)
        ' Intialize and run the system object.
        If ts.InitializeConfiguration("Dx view", picMain.Width, picMain.Height) = False Then Return False

        ts.InitializeWindows(picMain)

        If ts.InitializeInput = False Then
            Return False
        End If

        ReDim strErr(0)
        ' strErr is reset to one empty slot so that only the graphics step's errors are reported.
        If ts.InitializeGraphics(Me.picMain, strErr) = False Then Return False
        Try
            With ts.Graphics
                ' The clipping planes and zoom step scale with the eye-to-focus distance. For a
                ' distance of 1000, near is 10, depth is 10000 and the zoom factor is 10.
                Dim tDistance As Double = (EyePosition - FocusPosition).Length()
                ts.SetScreenNear(tDistance * 0.01)
                ts.SetScreendepth(tDistance * 10)
                ts.SetZoomFactor(tDistance * 0.01)
                .InitializeD3D(ts.Configuration, picMain.Handle, strErr)
                .InitializeCamera(EyePosition.X, EyePosition.Y, EyePosition.Z, FocusPosition.X, FocusPosition.Y, FocusPosition.Z)

                ' An empty line array skips the frame-line setup. If the model is not a bridge,
                ' the builder returns Nothing, Length throws, and the Catch returns False.
                Dim tModelFormat1() As ZenvoTia.DX11.Graphics.Lines.ModelFormat
                tModelFormat1 = InitializeConnectionLines()
                If tModelFormat1.Length > 0 Then .InitializeFrameLines(tModelFormat1, tFrameLineImage)

                ' The triangle builder is called here and again on the next lines; only the second
                ' result is passed on.
                InitializeConnectionUnShaddedArea()
                Dim tModelFormat2() As ZenvoTia.DX11.Graphics.UnShaddedNormalAreas.ModelFormat
                tModelFormat2 = InitializeConnectionUnShaddedArea()
                If tModelFormat2.Length > 0 Then .InitializeUnShaddedNormalAreas(tModelFormat2, tFrameLineImage, "")

                Dim tModelFormat3() As ZenvoTia.DX11.Graphics.Model.ModelFormat
                ' The floor is built from the bounds as changed above and uses the light
                ' frame-line bitmap as its texture.
                tModelFormat3 = IntiailizeModelFloor(tBound)
                .InitializeFloorModel(tModelFormat3, tFrameLineImage)

                ' The shaders and lights are set up after the geometry, all bound to picMain's
                ' window handle.
                .InitializeLightShader(Me.picMain.Handle)
                .InitializeLight()
                .InitializeColorShader(Me.picMain.Handle)

                .InitializeColorShaderW(Me.picMain.Handle)
                .InitializeColorNormalShader(Me.picMain.Handle)
                .InitializeColorNormal2Shader(Me.picMain.Handle)

                .InitializeSpotLightShader(Me.picMain.Handle)
                .InitializeSpotLight()
                .InitializeTextureShader(Me.picMain.Handle)
                .InitializeReflectionShader(Me.picMain.Handle)
                .InitializeRenderTexture(Me.picMain.Handle, ts.Configuration.Width, ts.Configuration.Height)
                .InitializeDepthShader(Me.picMain.Handle)
                .InitializeShadowShader(Me.picMain.Handle)

                .InitializeColorShader(Me.picMain.Handle)
            End With
            ' Sets the camera walk step to one hundredth of tDiameter.
            sys.SetWalkStep(tDiameter / 100)
        Catch ex As System.Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Unpacks a color integer whose top byte, when present, holds 255 minus the alpha. Tfactor is
    ''' ByRef and receives that alpha; it keeps the caller's value when the input has no top byte.
    ''' On an exception, cOut is returned as it stands, which may be its default.
    ''' </summary>
    Friend Function ConvertIntegerToColor(ByVal InColor As Integer, Optional ByRef Tfactor As Integer = 255) As System.Drawing.Color
        Dim r As Integer
        Dim g As Integer
        Dim b As Integer
        Dim iValue As Long
        Dim i As Double
        Dim cOut As System.Drawing.Color
        cOut = Nothing

        Try
            ' A negative input is first shifted by Int32.MaxValue. For example, -1 becomes
            ' 2147483646, which gives TF=127, Tfactor=128, a remainder of 16777214, and the color
            ' (254,255,255).
            If InColor < 0 Then
                iValue = Int32.MaxValue + InColor
                ' The top byte is read only above 256*256*256, so smaller values keep the incoming
                ' Tfactor.
                If iValue > (256 * 256 * 256) Then
                    Dim TF As Integer
                    TF = Int(iValue / 256 / 256 / 256)
                    iValue = iValue - TF * 256 * 256 * 256
                    Tfactor = 255 - TF
                End If

                ' Blue, green and red are split from the remainder the same way as in
                ' GetColorFromInteger.
                b = Int(iValue / 256 / 256)
                i = iValue - b * 256 * 256
                g = Int(i / 256)
                r = i - g * 256
                If r > 255 Then r = 255
                If g > 255 Then g = 155
                If b > 255 Then b = 255
                cOut = System.Drawing.Color.FromArgb(Tfactor, r, g, b)
            Else
                ' For example, 2*16777216+255 gives TF=2, Tfactor=253 and the color red 255.
                InColor = System.Math.Abs(InColor)
                If InColor > (256 * 256 * 256) Then
                    Dim TF As Integer
                    TF = Int(InColor / 256 / 256 / 256)
                    InColor = InColor - TF * 256 * 256 * 256
                    Tfactor = 255 - TF
                End If

                b = Int(InColor / 256 / 256)
                i = InColor - b * 256 * 256
                g = Int(i / 256)
                r = i - g * 256
                If r > 255 Then r = 255
                If g > 255 Then g = 155
                If b > 255 Then b = 255
                cOut = System.Drawing.Color.FromArgb(Tfactor, r, g, b)
            End If

        Catch ex As System.Exception
            Return cOut
        End Try
        Return cOut

    End Function

    ''' <summary>
    ''' Returns three vertices per triangle, in the order Pt1, Pt2, Pt3, each with its normal and a
    ''' color taken from that point's packed color. It returns Nothing when m_Model is not a bridge.
    ''' </summary>
    Private Function InitializeConnectionUnShaddedArea() As ZENLELIX.ZenvoTia.DX11.Graphics.UnShaddedNormalAreas.ModelFormat()
        Dim tTowersModel As ZENLELIX.NAUtil.Gr3D.cGMEntities
        Dim tBridge As cCableStayedBridgeTwoTowrs
        If TypeOf m_Model Is cCableStayedBridgeTwoTowrs Then
            tBridge = m_Model
        Else
            Return Nothing
        End If

        tTowersModel = tBridge.GetTriangles(myDispSet)
        Dim tcount As Integer
        tcount = tTowersModel.Items.Count

        ' Space is reserved for three vertices per entity; entities that are not triangles leave
        ' unused slots, which are cut off below.
        Dim tModelFormat(tcount * 3 - 1) As ZENLELIX.ZenvoTia.DX11.Graphics.UnShaddedNormalAreas.ModelFormat
        Dim tp As ZENLELIX.NAUtil.Gr3D.cGMTriangle

        Dim tcounter As Integer
        tcounter = -1
        Dim i As Integer
        For i = 0 To tcount - 1
            ' Only cGMTriangle entries add vertices, so tcounter ends at three times the triangle
            ' count minus one.
            If TypeOf tTowersModel(i) Is ZENLELIX.NAUtil.Gr3D.cGMTriangle Then
                tp = tTowersModel(i)
                tcounter = tcounter + 1
                tModelFormat(tcounter).x = tp.Pt1.X
                tModelFormat(tcounter).y = tp.Pt1.Y
                tModelFormat(tcounter).z = tp.Pt1.Z
                tModelFormat(tcounter).nx = tp.N1.X
                tModelFormat(tcounter).ny = tp.N1.Y
                tModelFormat(tcounter).nz = tp.N1.Z
                ' A fresh 255 for each vertex is the default alpha, which is kept when the packed
                ' color has no top byte.
                Dim tFactor As Integer = 255
                Dim xColor As System.Drawing.Color = ConvertIntegerToColor(tp.Pt1.Color, tFactor)
                ' Dividing by 256 maps channel 255 to about 0.996, while alpha is divided by 255
                ' and reaches 1.0.
                Dim tColor As Color4 = New Color4(xColor.R / 256, xColor.G / 256, xColor.B / 256, tFactor / 255)
                tModelFormat(tcounter).clr = tColor

                tcounter = tcounter + 1
                tModelFormat(tcounter).x = tp.Pt2.X
                tModelFormat(tcounter).y = tp.Pt2.Y
                tModelFormat(tcounter).z = tp.Pt2.Z
                tModelFormat(tcounter).nx = tp.N2.X
                tModelFormat(tcounter).ny = tp.N2.Y
                tModelFormat(tcounter).nz = tp.N2.Z
                Dim tFactor1 As Integer = 255
                Dim xColor1 As System.Drawing.Color = ConvertIntegerToColor(tp.Pt2.Color, tFactor1)
                Dim tColor1 As Color4 = New Color4(xColor1.R / 256, xColor1.G / 256, xColor1.B / 256, tFactor1 / 255)
                tModelFormat(tcounter).clr = tColor1

                tcounter = tcounter + 1
                tModelFormat(tcounter).x = tp.Pt3.X
                tModelFormat(tcounter).y = tp.Pt3.Y
                tModelFormat(tcounter).z = tp.Pt3.Z
                tModelFormat(tcounter).nx = tp.N3.X
                tModelFormat(tcounter).ny = tp.N3.Y
                tModelFormat(tcounter).nz = tp.N3.Z
                Dim tFactor2 As Integer = 255
                Dim xColor2 As System.Drawing.Color = ConvertIntegerToColor(tp.Pt3.Color, tFactor2)
                Dim tColor2 As Color4 = New Color4(xColor2.R / 256, xColor2.G / 256, xColor2.B / 256, tFactor2 / 255)
                tModelFormat(tcounter).clr = tColor2

            End If

        Next
        ' For example, 10 entities including 7 triangles allocate 30 slots, and the array is
        ' trimmed to 21. With no triangles at all, the full default-filled array is returned.
        If tcounter > -1 Then
            ReDim Preserve tModelFormat(tcounter)
        End If
        Return tModelFormat
    End Function

    ''' <summary>
    ''' Builds textured vertices from the same triangles but lists them as Pt3, Pt2, Pt1, which
    ''' reverses the winding. It gives the texture corners (0,0), (1,0) and (0,1).
    ''' </summary>
    Private Function InitializeConnection() As ZENLELIX.ZenvoTia.DX11.Graphics.Model.ModelFormat()
        Dim tTowersModel As ZENLELIX.NAUtil.Gr3D.cGMEntities
        Dim tBridge As cCableStayedBridgeTwoTowrs
        If TypeOf m_Model Is cCableStayedBridgeTwoTowrs Then
            tBridge = m_Model
        Else
            Return Nothing
        End If

        tTowersModel = tBridge.GetTriangles(myDispSet)
        Dim tcount As Integer
        tcount = tTowersModel.Items.Count

        Dim tModelFormat(tcount * 3 - 1) As ZENLELIX.ZenvoTia.DX11.Graphics.Model.ModelFormat
        Dim tp As ZENLELIX.NAUtil.Gr3D.cGMTriangle

        Dim tcounter As Integer
        tcounter = -1
        Dim i As Integer
        For i = 0 To tcount - 1
            If TypeOf tTowersModel(i) Is ZENLELIX.NAUtil.Gr3D.cGMTriangle Then
                tp = tTowersModel(i)
                tcounter = tcounter + 1
                tModelFormat(tcounter).x = tp.Pt3.X
                tModelFormat(tcounter).y = tp.Pt3.Y
                tModelFormat(tcounter).z = tp.Pt3.Z
                tModelFormat(tcounter).nx = tp.N3.X
                tModelFormat(tcounter).ny = tp.N3.Y
                tModelFormat(tcounter).nz = tp.N3.Z
                tModelFormat(tcounter).tu = 0
                tModelFormat(tcounter).tv = 0

                tcounter = tcounter + 1
                tModelFormat(tcounter).x = tp.Pt2.X
                tModelFormat(tcounter).y = tp.Pt2.Y
                tModelFormat(tcounter).z = tp.Pt2.Z
                tModelFormat(tcounter).nx = tp.N2.X
                tModelFormat(tcounter).ny = tp.N2.Y
                tModelFormat(tcounter).nz = tp.N2.Z
                tModelFormat(tcounter).tu = 1
                tModelFormat(tcounter).tv = 0

                tcounter = tcounter + 1
                tModelFormat(tcounter).x = tp.Pt1.X
                tModelFormat(tcounter).y = tp.Pt1.Y
                tModelFormat(tcounter).z = tp.Pt1.Z
                tModelFormat(tcounter).nx = tp.N1.X
                tModelFormat(tcounter).ny = tp.N1.Y
                tModelFormat(tcounter).nz = tp.N1.Z
                tModelFormat(tcounter).tu = 0
                tModelFormat(tcounter).tv = 1
            End If

        Next
        If tcounter > -1 Then
            ReDim Preserve tModelFormat(tcounter)
        End If
        Return tModelFormat
    End Function
    ''' <summary>
    ''' Returns two colored vertices per cGMLine. Entities of other types are skipped, and the array
    ''' is trimmed in the same way as in the triangle builder.
    ''' </summary>
    Private Function InitializeConnectionLines() As ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat()
        Dim tTowersModel As ZENLELIX.NAUtil.Gr3D.cGMEntities
        Dim tBridge As cCableStayedBridgeTwoTowrs
        If TypeOf m_Model Is cCableStayedBridgeTwoTowrs Then
            tBridge = m_Model
        Else
            Return Nothing
        End If

        tTowersModel = tBridge.GetLines(myDispSet)
        Dim tcount As Integer
        tcount = tTowersModel.Count

        ' tTowersModel.Count is used here, unlike Items.Count in the triangle builders.
        Dim tModelFormat(tcount * 2 - 1) As ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat
        Dim tLine As ZENLELIX.NAUtil.Gr3D.cGMLine

        Dim tcounter As Integer
        tcounter = -1
        Dim i As Integer
        For i = 0 To tcount - 1
            If TypeOf tTowersModel.Item(i) Is ZENLELIX.NAUtil.Gr3D.cGMLine Then
                tLine = tTowersModel.Item(i)
                tcounter = tcounter + 1
                tModelFormat(tcounter).x = tLine.Pt1.X
                tModelFormat(tcounter).y = tLine.Pt1.Y
                tModelFormat(tcounter).z = tLine.Pt1.Z
                Dim tFactor1 As Integer = 255
                ' The absolute value of the color is passed in, so only the positive branch of
                ' ConvertIntegerToColor runs for lines.
                Dim xColor1 As System.Drawing.Color = ConvertIntegerToColor(System.Math.Abs(tLine.Pt1.Color), tFactor1)
                ' Alpha is fixed at 1, so any alpha packed in the line color is ignored.
                Dim tColor1 As Color4 = New Color4(xColor1.R / 256, xColor1.G / 256, xColor1.B / 256, 1)
                tModelFormat(tcounter).clr = tColor1

                tcounter = tcounter + 1
                tModelFormat(tcounter).x = tLine.Pt2.X
                tModelFormat(tcounter).y = tLine.Pt2.Y
                tModelFormat(tcounter).z = tLine.Pt2.Z
                Dim tFactor2 As Integer = 255
                Dim xColor2 As System.Drawing.Color = ConvertIntegerToColor(System.Math.Abs(tLine.Pt2.Color), tFactor2)
                Dim tColor2 As Color4 = New Color4(xColor2.R / 256, xColor2.G / 256, xColor2.B / 256, 1)
                tModelFormat(tcounter).clr = tColor2

            End If
        Next
        If tcounter > -1 Then
            ReDim Preserve tModelFormat(tcounter)
        End If
        Return tModelFormat
    End Function
    ''' <summary>
    ''' Copies the floor vertices into the model vertex format. The color field of strData2 is not
    ''' carried over.
    ''' </summary>
    Private Function IntiailizeModelFloor(ByVal tB As ZENLELIX.NAUtil.Gr3D.sBounds3D) As ZENLELIX.ZenvoTia.DX11.Graphics.Model.ModelFormat()
        Dim myCollection As New System.Collections.Generic.List(Of strData2)
        Dim tData() As strData2 = GetVerticesForFloor(tB)

        Dim i As Integer
        ' Reads totalFaces after GetVerticesForFloor set it to 5, so indices 0 through 5 copy all
        ' six vertices.
        For i = 0 To totalFaces + 1 - 1
            myCollection.Add(tData(i))
        Next

        Dim tcount As Integer
        tcount = myCollection.Count - 1

        Dim tModelFormat(tcount) As ZENLELIX.ZenvoTia.DX11.Graphics.Model.ModelFormat

        For i = 0 To tcount
            tModelFormat(i).x = myCollection.Item(i).pos.X
            tModelFormat(i).y = myCollection.Item(i).pos.Y
            tModelFormat(i).z = myCollection.Item(i).pos.Z
            tModelFormat(i).nx = myCollection.Item(i).norm.X
            tModelFormat(i).ny = myCollection.Item(i).norm.Y
            tModelFormat(i).nz = myCollection.Item(i).norm.Z
            tModelFormat(i).tu = myCollection.Item(i).tex.X
            tModelFormat(i).tv = myCollection.Item(i).tex.Y
        Next
        Return tModelFormat
    End Function
    ''' <summary>
    ''' Builds a flat square floor as two triangles at the bottom of the bounds, with normals
    ''' pointing along +Z.
    ''' </summary>
    Private Function GetVerticesForFloor(ByVal tB As ZENLELIX.NAUtil.Gr3D.sBounds3D) As strData2()
        ' Set to 1 only to size the array for 6 vertices; it is reassigned at the end.
        totalFaces = 1
        Dim tData(totalFaces * 3 * 2 - 1) As strData2
        Dim texRepeat As Double = 1
        Dim tDataCount As Integer = -1
        Dim aNormal1 As New Vector3(0, 0, 1)
        aNormal1.Normalize()
        Dim fourGray As New Vector4(0.25, 0.25, 0.25, 1)
        Dim minX As Double
        Dim minY As Double
        Dim maxX As Double
        Dim maxY As Double
        Dim Zpos As Double

        ' Each extent is at least 1, so a model that is flat in X or Y still gets a floor of
        ' nonzero size. This local dx hides the field of the same name.
        Dim dx As Double = Math.Max(Math.Abs(tB.MaxX - tB.MinX), 1) ' At least 1 of the bount has nonzero extent
        Dim dy As Double = Math.Max(Math.Abs(tB.MaxY - tB.MinY), 1) ' At least 1 of the bount has nonzero extent
        ' Both extents take the larger value, which makes the margin the same on both axes.
        If dx > dy Then
            dy = dx ' set extent of y to the max of the two
        Else
            dx = dy ' set extent of x to the max of the two
        End If
        ' For example, bounds of X 0..300 and Y 0..100 give a margin of 300 on each side, so the
        ' floor spans X -300..600 and Y -300..400.
        minX = tB.MinX - dx
        maxX = tB.MaxX + dx
        minY = tB.MinY - dy
        maxY = tB.MaxY + dy
        ' The floor lies at the lowest Z of the bounds, so the model rests on it.
        Zpos = tB.MinZ

        ' The first triangle takes the corners (minX,minY), (maxX,minY) and (maxX,maxY).
        tDataCount = tDataCount + 1
        tData(tDataCount).pos = New Vector4(minX, minY, Zpos, 0)
        tData(tDataCount).norm = New Vector3(aNormal1.X, aNormal1.Y, aNormal1.Z)
        tData(tDataCount).color = fourGray
        ' Since texRepeat is 1, the texture coordinates equal the world X and Y.
        tData(tDataCount).tex = New Vector2(tData(tDataCount).pos.X / texRepeat, tData(tDataCount).pos.Y / texRepeat)
        tDataCount = tDataCount + 1
        tData(tDataCount).pos = New Vector4(maxX, minY, Zpos, 0)
        tData(tDataCount).norm = New Vector3(aNormal1.X, aNormal1.Y, aNormal1.Z)
        tData(tDataCount).color = fourGray
        tData(tDataCount).tex = New Vector2(tData(tDataCount).pos.X / texRepeat, tData(tDataCount).pos.Y / texRepeat)
        tDataCount = tDataCount + 1
        tData(tDataCount).pos = New Vector4(maxX, maxY, Zpos, 0)
        tData(tDataCount).norm = New Vector3(aNormal1.X, aNormal1.Y, aNormal1.Z)
        tData(tDataCount).color = fourGray
        tData(tDataCount).tex = New Vector2(tData(tDataCount).pos.X / texRepeat, tData(tDataCount).pos.Y / texRepeat)

        ' The second triangle takes the corners (minX,minY), (maxX,maxY) and (minX,maxY), which
        ' closes the quad.
        tDataCount = tDataCount + 1
        tData(tDataCount).pos = New Vector4(minX, minY, Zpos, 0)
        tData(tDataCount).norm = New Vector3(aNormal1.X, aNormal1.Y, aNormal1.Z)
        tData(tDataCount).color = fourGray
        tData(tDataCount).tex = New Vector2(tData(tDataCount).pos.X / texRepeat, tData(tDataCount).pos.Y / texRepeat)
        tDataCount = tDataCount + 1
        tData(tDataCount).pos = New Vector4(maxX, maxY, Zpos, 0)
        tData(tDataCount).norm = New Vector3(aNormal1.X, aNormal1.Y, aNormal1.Z)
        tData(tDataCount).color = fourGray
        tData(tDataCount).tex = New Vector2(tData(tDataCount).pos.X / texRepeat, tData(tDataCount).pos.Y / texRepeat)
        tDataCount = tDataCount + 1
        tData(tDataCount).pos = New Vector4(minX, maxY, Zpos, 0)
        tData(tDataCount).norm = New Vector3(aNormal1.X, aNormal1.Y, aNormal1.Z)
        tData(tDataCount).color = fourGray
        tData(tDataCount).tex = New Vector2(tData(tDataCount).pos.X / texRepeat, tData(tDataCount).pos.Y / texRepeat)


        ' UBound of the six-slot array is 5, the last index IntiailizeModelFloor copies.
        totalFaces = UBound(tData)

        Return tData
    End Function
    ''' <summary>
    ''' Lets other code rebuild or refresh the view from outside the form.
    ''' </summary>
    Public Sub RefreshView(ByVal inRset As Boolean)
        If inRset Then
            ' The renew flag discards any existing sys and rebuilds it from the model. sys must
            ' not be Nothing here.
            UpdateModelAndView(True)
            sys.RenderFrame()
        Else
            ' The parameterless overload has an empty body, so passing False has no effect.
            RefreshView()
        End If
    End Sub
    ''' <summary>
    ''' Swallows every exception from building the view, so failures leave sys in whatever state
    ''' they reached.
    ''' </summary>
    Private Sub UpdateModelAndView(Optional ByVal inRenewDx As Boolean = False)
        Try
            StartRenderedView(inRenewDx)
        Catch ex As System.Exception
        End Try
    End Sub

    Private Sub RefreshView()

    End Sub
    ''' <summary>
    ''' Holds one floor vertex: a position with w set to 0, a normal, an RGBA color and texture
    ''' coordinates.
    ''' </summary>
    Public Structure strData2
        Public pos As Vector4
        Public norm As Vector3
        Public color As Vector4
        Public tex As Vector2
    End Structure

End Class
