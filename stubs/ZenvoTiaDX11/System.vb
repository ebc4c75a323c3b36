' Stand-in for the maker's Direct3D 11 engine (ZENLELIX.ZenvoTia.DX11.System): the system object that a 3D view
' creates, configures and drives. It keeps the configuration, camera and mouse state that its callers set and
' draws nothing; Direct3D itself cannot run here.
Namespace ZENLELIX.ZenvoTia.DX11.System

    ''' <summary>Window size and clip planes of one 3D view.</summary>
    Public Class Configuration
        Public Property Title As String
        Public Property Width As Integer
        Public Property Height As Integer
        Public Property ScreenNear As Single = 0.1F
        Public Property ScreenDepth As Single = 1000.0F
    End Class

    ''' <summary>Angle helpers of the engine.</summary>
    Public Module SystemMath
        ''' <summary>
        ''' Angle in radians, 0 to 2 pi, of the direction (x, y) measured from the x axis; 0 for (0, 0).
        ''' </summary>
        Public Function CalCulateAngle2(x As Double, y As Double) As Double
            Dim a As Double = Math.Atan2(y, x)
            If a < 0 Then a += 2 * Math.PI
            Return a
        End Function
    End Module

    ''' <summary>One 3D view: its configuration, window, input and graphics.</summary>
    Public Class System

        Public ReadOnly Property Configuration As Configuration
        Public ReadOnly Property Graphics As Graphics.Graphics
        Public ReadOnly Property Input As Input.Input
        Public ReadOnly Property Window As Control
        Public Property Enabled As Boolean
        Public Property CurrentMouseMode As String = "DynamicRotation"
        Public Property FixedMouseMode As Boolean
        Public Property OrthoView As Integer
        Public ReadOnly Property Perspective As Boolean = True
        Public ReadOnly Property ZoomFactor As Single = 1.0F
        Public ReadOnly Property WalkStep As Double = 1.0
        ''' <summary>Frames drawn (as nothing) since Run.</summary>
        Public ReadOnly Property FrameCount As Integer

        Public Function InitializeConfiguration(title As String, width As Integer, height As Integer) As Boolean
            _Configuration = New Configuration With {.Title = title, .Width = width, .Height = height}
            Return width > 0 AndAlso height > 0
        End Function

        Public Sub InitializeWindows(window As Control)
            _Window = window
        End Sub

        Public Function InitializeInput() As Boolean
            _Input = New Input.Input()
            Return True
        End Function

        Public Function InitializeGraphics(window As Control, Optional ByRef errors As String() = Nothing) As Boolean
            If _Configuration Is Nothing Then Return False
            _Window = window
            _Graphics = New Graphics.Graphics(Me)
            Return True
        End Function

        Public Sub SetScreenNear(value As Single)
            _Configuration.ScreenNear = value
        End Sub

        Public Sub SetScreendepth(value As Single)
            _Configuration.ScreenDepth = value
        End Sub

        Public Sub SetZoomFactor(value As Single)
            _ZoomFactor = value
        End Sub

        Public Sub SetWalkStep(value As Double)
            _WalkStep = value
        End Sub

        Public Sub SetPerspective(value As Boolean)
            _Perspective = value
        End Sub

        ''' <summary>
        ''' Sets an off-centre projection for the window rectangle (x1, y1)-(x2, y2) seen through the aperture
        ''' angle in degrees.
        ''' </summary>
        Public Sub InitializeProjectionMatrix(window As Control, x1 As Double, y1 As Double, x2 As Double, y2 As Double, aperAngle As Double)
            _Perspective = aperAngle > 0
            _Graphics?.SetProjection(CSng(x1), CSng(y1), CSng(x2), CSng(y2), _Configuration.ScreenNear, _Configuration.ScreenDepth)
        End Sub

        Public Function Run(window As Control, Optional ByRef errors As String() = Nothing) As Boolean
            _Window = window
            _FrameCount = 0
            Return _Graphics IsNot Nothing
        End Function

        ''' <summary>Brings the camera up to date; there is nothing to draw it on.</summary>
        Public Function RenderFrame() As Boolean
            If Not Enabled OrElse _Graphics Is Nothing Then Return False
            _Graphics.Camera.Render()
            _FrameCount += 1
            Return True
        End Function

        Public Function RenderFrameBlank() As Boolean
            _FrameCount += 1
            Return True
        End Function

        Public Sub Shutdown()
            Enabled = False
            _Graphics?.Clear()
        End Sub

        Public Sub FormMouseDown(sender As Object, e As MouseEventArgs)
            _Input?.MouseDown(e)
        End Sub

        Public Sub FormMouseUp(sender As Object, e As MouseEventArgs)
            _Input?.MouseUp(e)
        End Sub

        Public Sub FormMouseDoubleClick(sender As Object, e As MouseEventArgs)
        End Sub

        ''' <summary>Moves the camera toward (wheel forward) or away from the focus by the zoom factor.</summary>
        Public Sub FormMouseWheel(sender As Object, e As MouseEventArgs)
            If _Graphics Is Nothing Then Return
            _Graphics.Camera.MoveAlongView(Math.Sign(e.Delta) * ZoomFactor)
        End Sub

        ''' <summary>Rotates the camera about the focus or pans it, by the current mouse mode.</summary>
        Public Sub FormMouseMove(sender As Object, e As MouseEventArgs)
            If _Input Is Nothing OrElse _Graphics Is Nothing Then Return
            Dim dx As Integer, dy As Integer
            If Not _Input.MouseMove(e, dx, dy) Then Return
            Select Case CurrentMouseMode
                Case "DynamicRotation"
                    _Graphics.Camera.Orbit(-dx * 0.01, dy * 0.01)
                Case "Pan"
                    _Graphics.Camera.Pan(-dx * ZoomFactor * 0.1F, dy * ZoomFactor * 0.1F)
                Case "Walk"
                    _Graphics.Camera.MoveAlongView(-dy * CSng(WalkStep))
            End Select
        End Sub

    End Class

End Namespace
