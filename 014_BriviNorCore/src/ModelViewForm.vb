' Provides a dockable view window that holds a 2D viewer and a 3D viewer and shows only one of
' them, chosen by CurrentMode. Load translates the form text and starts in 2D mode, and activating
' the form registers it as ModelViewHandler's current graphics form. The public view commands pass
' each request to whichever viewer is active. Some commands have no 3D action: rubber-band zoom,
' previous zoom and drawing refresh. Rotate and Walk do nothing in 2D. On closing, both viewers
' are hidden and the 3D viewer is closed.
Imports ZenleLix.NAUtil.Gr2D
Imports ZenleLix.NAUtil.Gr3D

<ZENLELIX.ZenvoTia.cClassIDAttribute("18bc8260-9530-49d0-aeeb-2e249d8b1734")> _
Public Class ModelViewForm
    Inherits ZenleLix.ZenvoTia.DockContent
#Region "Payload"

    ''' <summary>
    ''' Until SwitchMode runs during Load, this keeps its default of 0, which equals Mode2D.
    ''' </summary>
    Private CurrentMode As Modes


#End Region

#Region "Event Handlers"
    Private Sub fDetailerModel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitializeText()
        SwitchMode(Modes.Mode2D)
    End Sub

    ''' <summary>
    ''' Each time this form is activated, it becomes the target for commands sent through
    ''' ModelViewHandler, so the last active view receives them.
    ''' </summary>
    Private Sub fDetailerModel_Activated(ByVal sender As Object, _
                                                   ByVal e As System.EventArgs) Handles Me.Activated
        SetMeAsCurrent()

    End Sub

    Private Sub fDetailerModel_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles Me.Closing
        picMain2D.Visible = False
        picMain3D.Visible = False
        picMain3D.Close()


    End Sub

#End Region

#Region "Methods"
    Private Sub InitializeText()
        I18N.StandardFormTextTranslationShared(Me, Me)


    End Sub
    Private Sub SetMeAsCurrent()
        ModelViewHandler.CurrentGraphicsForm = Me
    End Sub

    ''' <summary>
    ''' CurrentMode is set first because IsIn2DMode and IsIn3DMode read it. The two Visible flags
    ''' are always opposite, since the enum has only two values.
    ''' </summary>
    Public Sub SwitchMode(inMode As Modes)
        CurrentMode = inMode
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

    ''' <summary>
    ''' In 2D this only switches the viewer's draw mode. The zoom itself happens later through mouse
    ''' input in the viewer.
    ''' </summary>
    Public Sub RubberBandZoom()
        Select Case CurrentMode
            Case Modes.Mode2D
                picMain2D.Viewer.DrawMode = GrViewerModes.ZoomRectangle
            Case Modes.Mode3D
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


    Public Sub PreviousZoom()
        Select Case CurrentMode
            Case Modes.Mode2D
                picMain2D.Viewer.ZoomPrevious()
            Case Modes.Mode3D
        End Select
    End Sub

    ''' <summary>
    ''' In 2D this passes 0.1 as the zoom step. ZoomOutOneStep uses the same step for the opposite
    ''' direction.
    ''' </summary>
    Public Sub ZoomInOneStep()
        Select Case CurrentMode
            Case Modes.Mode2D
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
                picMain2D.Viewer.DrawMode = GrViewerModes.Pan
            Case Modes.Mode3D
                picMain3D.Pan()
        End Select
    End Sub

    Public Sub Rotate()
        Select Case CurrentMode
            Case Modes.Mode2D
            Case Modes.Mode3D
                picMain3D.Rotate()
        End Select
    End Sub

    Public Sub Walk()
        Select Case CurrentMode
            Case Modes.Mode2D
            Case Modes.Mode3D
                picMain3D.Walk()
        End Select
    End Sub

    Public Sub RefreshDisplayView()
        Select Case CurrentMode
            Case Modes.Mode2D
                picMain2D.Viewer.RefreshDisplay()
            Case Modes.Mode3D
                picMain3D.RefreshDisplayView()
        End Select
    End Sub
    ''' <summary>
    ''' The flag defaults to True and is passed straight to ResetView. RestoreFullView always passes
    ''' True.
    ''' </summary>
    Public Sub RefreshDrawingsView(Optional ByVal inRestBounds As Boolean = True)
        Select Case CurrentMode
            Case Modes.Mode2D
                picMain2D.Viewer.ResetView(inRestBounds)
            Case Modes.Mode3D
        End Select
    End Sub
#End Region

    Public Enum Modes
        Mode2D = 0
        Mode3D = 1
    End Enum


End Class
