' A form that shows a view-only 2D graphic model in a GDI viewer drawn on piMain, with a toolbar
' for zooming and panning. The constructor creates the viewer, so SetGraphicModel can be called
' before the form is shown. SetGraphicModel loads the objects and sets the title. Load then builds
' the toolbar buttons and the custom cursors, and Shown fits the view once more. Each toolbar
' click handler either switches the viewer's mouse mode or changes its zoom directly.
Imports System.Windows.Forms
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil
Imports ZENLELIX.NAUtil.Gr2D

Public Class ParametricDefinitionsForm
    Inherits Form

    ''' <summary>
    ''' Created in the constructor, so it is set from construction onward; WithEvents lets this form
    ''' handle its events.
    ''' </summary>
    Public WithEvents Viewer As cGraphicViewerGDI

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Viewer = New cGraphicViewerGDI(piMain)
        ' Grid hidden and selection and moving turned off, so the user can only look, zoom and
        ' pan.
        With Viewer
            .ShowGrid = False
            .AllowSelect = False
            .AllowMove = False
        End With

    End Sub

    Private Sub ParametricDefinitionsForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Buttons are built in code at load time; their click handlers start working as soon as
        ' each WithEvents field is assigned.
        InitializeToolstrip2D()    ' this form has one

        ' --------------------------------------------------------
        ' load and prepare custom mousecursors
        ' --------------------------------------------------------
        Dim zoomBitmap = My.Resources.msViewRubberBandZoom20
        Dim panBitmap = My.Resources.msPan20

        Dim CursorClass1 As New cZenleLixCursor  '1 - rubberband zoom
        Dim CursorClass2 As New cZenleLixCursor  ' 2- pan

        ' An upper bound of 2 gives three slots. Index 0 holds the rubber-band zoom cursor and
        ' index 1 the pan cursor.
        Viewer.CustomCursors = New Cursor(2) {}
        ' The hotspot is the bitmap's top-left corner (0,0) for both cursors.
        Viewer.CustomCursors(0) = CursorClass1.CreateCursor(zoomBitmap, Nothing, New Point(0, 0), False)
        Viewer.CustomCursors(1) = CursorClass2.CreateCursor(panBitmap, Nothing, New Point(0, 0), False)

        ' stop flicker
        DoubleBuffered = True

    End Sub

    Private Sub ParametricDefinitionsForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        ' Fits the view again once the form is on screen, so the fit uses its shown size.
        Viewer.ResetView(True)

    End Sub

    ''' <summary>
    ''' The viewer gets a new model, and inModel itself is never attached. Only the objects in its
    ''' list are added, so later adds or removes on inModel's list do not reach the viewer.
    ''' </summary>
    Friend Sub SetGraphicModel(inCaption As String, inModel As cGraphicModel)

        ' For example, inCaption "Beam" gives the title "Parametric Definitions: Beam".
        Text = $"Parametric Definitions{": "}{inCaption}"

        With Viewer
            .GraphicModel = New cGraphicModel
            ' Empties the new model's list first, so it holds exactly inModel's objects in their
            ' order.
            .GraphicModel.GrObjects.Clear()
            .GraphicModel.GrObjects.AddRange(inModel.GrObjects)
            ' Projected bounds are fixed to the unit square from (0,0) to (1,1) and are not
            ' computed from the objects.
            .GraphicModel.ProjectedBounds = New sBounds2D(0, 0, 1, 1)

            ' Sets a margin of 0.1 on all four sides before the view is fitted.
            .SetMargins(0.1, 0.1, 0.1, 0.1)
            .ResetView(True)

        End With

    End Sub

#Region "ToolBar Options 2D Model"

    'Toolbar Graphic View
    Private WithEvents ParamsToolRubbeZoom As ToolStripButton
    Private WithEvents ParamsToolReset As ToolStripButton
    Private WithEvents ParamsToolZoomPrev As ToolStripButton
    Private WithEvents ParamsToolZoomIn As ToolStripButton
    Private WithEvents ParamsToolZoomOut As ToolStripButton
    Private WithEvents ParamsToolPan As ToolStripButton

    ''' <summary>
    ''' Each of the six buttons is image-only, 24x24, with white drawn as transparent. Text doubles
    ''' as the tooltip.
    ''' </summary>
    Private Sub InitializeToolstrip2D()

        ParamsToolRubbeZoom = New ToolStripButton
        With ParamsToolRubbeZoom
            .DisplayStyle = ToolStripItemDisplayStyle.Image
            .Image = My.Resources.msViewRubberBandZoom20
            .ImageTransparentColor = Color.White
            .Size = New Size(24, 24)
            .Name = "ParamsToolRubbeZoom"
            .Text = "Rubber Band Zoom"
            .ToolTipText = "Rubber Band Zoom"
        End With

        ParamsToolReset = New ToolStripButton
        With ParamsToolReset
            .DisplayStyle = ToolStripItemDisplayStyle.Image
            .Image = My.Resources.tsRestoreFullView20
            .ImageTransparentColor = Color.White
            .Size = New Size(24, 24)
            .Name = "ParamsToolReset"
            .Text = "Restore Full View"
            .ToolTipText = "Restore Full View"
        End With

        ParamsToolZoomPrev = New ToolStripButton
        With ParamsToolZoomPrev
            .DisplayStyle = ToolStripItemDisplayStyle.Image
            .Image = My.Resources.msViewPreviousZoom20
            .ImageTransparentColor = Color.White
            .Size = New Size(24, 24)
            .Name = "ParamsToolZoomPrev"
            .Text = "Previous Zoom"
            .ToolTipText = "Previous Zoom"
        End With

        ParamsToolZoomIn = New ToolStripButton
        With ParamsToolZoomIn
            .DisplayStyle = ToolStripItemDisplayStyle.Image
            .Image = My.Resources.tsZoomInOneStep20
            .ImageTransparentColor = Color.White
            .Size = New Size(24, 24)
            .Text = "Zoom-In One Step"
            .Name = "ParamsToolZoomIn"
            .ToolTipText = "Zoom-In One Step"
        End With

        ParamsToolZoomOut = New ToolStripButton
        With ParamsToolZoomOut
            .DisplayStyle = ToolStripItemDisplayStyle.Image
            .Image = My.Resources.tsZoomOutOneStep20
            .ImageTransparentColor = Color.White
            .Size = New Size(24, 24)
            .Name = "ParamsToolZoomOut"
            .Text = "Zoom-Out One Step"
            .ToolTipText = "Zoom-Out One Step"
        End With

        ParamsToolPan = New ToolStripButton
        With ParamsToolPan
            .DisplayStyle = ToolStripItemDisplayStyle.Image
            .Image = My.Resources.msPan20
            .ImageTransparentColor = Color.White
            .Size = New Size(24, 24)
            .Name = "ParamsToolPan"
            .Text = "Pan"
            .ToolTipText = "Pan"
        End With

        ' Add the buttons to the toolbar
        tsParams.Items.AddRange(
        {ParamsToolRubbeZoom, ParamsToolReset, ParamsToolZoomPrev, ParamsToolZoomIn, ParamsToolZoomOut, ParamsToolPan})

    End Sub

    ''' <summary>
    ''' Switches the mouse to zoom-box mode, so the next drag on the viewer sets the zoom area.
    ''' </summary>
    Private Sub ParamsToolRubbeZoom_Click(sender As Object, e As EventArgs) Handles ParamsToolRubbeZoom.Click
        ' Set The Mouse In Rubberband Zoom Mode

        Viewer.DrawMode = GrViewerModes.ZoomBox

    End Sub

    Private Sub ParamsToolZoomPrev_Click(sender As Object, e As EventArgs) Handles ParamsToolZoomPrev.Click
        ' Set The View To The Previous Zoom

        Viewer.ZoomPrevious()

    End Sub

    Private Sub ParamsToolReset_Click(sender As Object, e As EventArgs) Handles ParamsToolReset.Click
        ' Reset The View To Full

        Viewer.ResetView(True)

    End Sub

    ''' <summary>
    ''' Each click zooms by a fixed step of 0.1, and ZoomOut below uses the same step.
    ''' </summary>
    Private Sub ParamsToolZoomIn_Click(sender As Object, e As EventArgs) Handles ParamsToolZoomIn.Click
        ' Zoom In One Step

        Viewer.ZoomIn(0.1)

    End Sub

    Private Sub ParamsToolZoomOut_Click(sender As Object, e As EventArgs) Handles ParamsToolZoomOut.Click
        ' Zoom Out One Step

        Viewer.ZoomOut(0.1)

    End Sub

    ''' <summary>
    ''' Switches the mouse to pan mode until another mode button is clicked.
    ''' </summary>
    Private Sub ParamsToolPan_Click(sender As Object, e As EventArgs) Handles ParamsToolPan.Click
        ' Set The Mouse In Pan Mode

        Viewer.DrawMode = GrViewerModes.Pan

    End Sub

#End Region

End Class
