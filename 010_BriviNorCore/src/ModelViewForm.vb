' Hosts a 2D viewer and a 3D viewer and shows only the one that matches CurrentMode. On load the
' form translates its text and starts in 2D mode. Each time it is activated, it registers itself
' as ModelViewHandler.CurrentGraphicsForm, so shared commands act on the most recently activated
' form. The viewing and refresh methods dispatch on CurrentMode, and any command with no branch
' for the current mode does nothing. On closing, both viewers are hidden before the 3D viewer is
' closed.
Imports System.ComponentModel
Imports ZENLELIX.ZenvoTia

<cClassID("18bc8260-9530-49d0-aeeb-2e249d8b1734")> _
Public Class ModelViewForm

#Region " Private Members "
    ''' <summary>
    ''' Holds Mode2D, the first enum member, until SwitchMode is called. Load calls
    ''' SwitchMode(Mode2D) explicitly anyway.
    ''' </summary>
    Private CurrentMode As Modes
#End Region

#Region " ENUMS "
    Public Enum Modes
        Mode2D
        Mode3D
    End Enum

#End Region

#Region " Form Event Handlers "

    Private Sub fDetailerModel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitializeText()

        '*** Start Back in 2D mode
        SwitchMode(Modes.Mode2D)
    End Sub

    Private Sub fDetailerModel_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        SetMeAsCurrent()
    End Sub

    ''' <summary>
    ''' Both viewers are hidden first, then picMain3D.Close is called. picMain2D gets no close call
    ''' here.
    ''' </summary>
    Private Sub fDetailerModel_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        picMain2D.Visible = False
        picMain3D.Visible = False
        picMain3D.Close()
    End Sub

#End Region

#Region " Init / Unit "
    Private Sub InitializeText()
        I18N.StandardFormTextTranslationShared(Me, Me)
    End Sub

#End Region

#Region " Set This One as Current "

    Private Sub SetMeAsCurrent()
        ModelViewHandler.CurrentGraphicsForm = Me
    End Sub

#End Region

#Region " Mode Switching "

    ''' <summary>
    ''' Both Visible flags come from the same CurrentMode, so exactly one viewer is shown after each
    ''' call.
    ''' </summary>
    Public Sub SwitchMode(ByVal inMode As Modes)
        CurrentMode = inMode

        ' *** Display Associated Graph Component
        picMain2D.Visible = IsIn2DMode()
        picMain3D.Visible = IsIn3DMode()

    End Sub

    Public Function GetCurrentMode() As Modes
        Return CurrentMode
    End Function

    Public Function IsIn2DMode() As Boolean
        Return (CurrentMode = Modes.Mode2D)
    End Function

    Public Function IsIn3DMode() As Boolean
        Return (CurrentMode = Modes.Mode3D)
    End Function

#End Region

#Region " Viewing Methods: 2D "
    ''' <summary>
    ''' Zoom in on a selected area
    ''' </summary>
    Public Sub RubberBandZoom()
        ' Has no Mode3D branch, so rubber-band zoom is ignored while in 3D.
        Select Case CurrentMode
            Case Modes.Mode2D
                picMain2D.Viewer.DrawMode = ZENLELIX.NAUtil.Gr2D.GrViewerModes.grViewerModeRubberBandZoom
        End Select
    End Sub
    Public Sub RestoreFullView()
        Select Case CurrentMode
            Case Modes.Mode2D
                picMain2D.Viewer.ResetView(True)

            Case Modes.Mode3D
                picMain3D.RestoreFullView()

        End Select
    End Sub
    ''' <summary>
    ''' Has no 3D branch, so previous zoom works only in 2D.
    ''' </summary>
    Public Sub PreviousZoom()
        Select Case CurrentMode
            Case Modes.Mode2D
                picMain2D.Viewer.ZoomPrevious()
        End Select
    End Sub
    Public Sub ZoomInOneStep()
        Select Case CurrentMode
            Case Modes.Mode2D
                ' In 2D, zoom in and zoom out use the same 0.1 step, and 3D uses its own one-step
                ' zoom.
                picMain2D.Viewer.ZoomIn(0.1)
            Case Modes.Mode3D
                picMain3D.ZoomInOneStep()
        End Select
    End Sub
    Public Sub ZoomOutOneStep()
        Select Case CurrentMode
            Case Modes.Mode2D
                picMain2D.Viewer.ZoomOut(0.1)
            Case Modes.Mode3D
                picMain3D.ZoomOutOneStep()
        End Select
    End Sub
    Public Sub Pan()
        Select Case CurrentMode
            Case Modes.Mode2D
                picMain2D.Viewer.DrawMode = ZENLELIX.NAUtil.Gr2D.GrViewerModes.grViewerModePan
            Case Modes.Mode3D
                picMain3D.Pan()
        End Select
    End Sub
#End Region

#Region " Viewing Methods: 3D "
    ''' <summary>
    ''' 3D camera rotation
    ''' </summary>
    Public Sub Rotate()
        ' Only the 3D viewer rotates, and in 2D this call does nothing.
        Select Case CurrentMode
            Case Modes.Mode3D
                picMain3D.Rotate()
        End Select
    End Sub


    ''' <summary>
    ''' 3D camera walking
    ''' </summary>
    Public Sub Walk()
        ' Walk is a 3D-only mode as well, with no effect in 2D.
        Select Case CurrentMode
            Case Modes.Mode3D
                picMain3D.Walk()
        End Select
    End Sub
#End Region

#Region "Public Refresh Methods"

    ''' <summary>
    ''' Refreshes the display view.
    ''' </summary>
    Public Sub RefreshDisplayView()
        Select Case CurrentMode
            Case Modes.Mode2D
                picMain2D.Viewer.RefreshDisplay()

            Case Modes.Mode3D
                picMain3D.RefreshDisplayView()

        End Select
    End Sub

    ''' <summary>
    ''' The flag goes straight to ResetView. RestoreFullView always passes True, while callers here
    ''' may pass False. In 3D mode this method does nothing.
    ''' </summary>
    Public Sub RefreshDrawingsView(Optional ByVal inRestBounds As Boolean = True)
        Select Case CurrentMode
            Case Modes.Mode2D
                picMain2D.Viewer.ResetView(inRestBounds)
        End Select
    End Sub
#End Region
End Class
