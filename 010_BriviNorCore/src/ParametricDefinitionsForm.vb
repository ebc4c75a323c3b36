' Shows a read-only 2D view of a graphic model's objects in a viewer hosted on piMain, with
' toolbar buttons for zooming and panning. The constructor creates the viewer with grid, selection
' and moving turned off. Load adds the toolbar buttons and custom cursors. SetGraphicModel copies
' the caller's objects into a fresh model that the viewer owns, and resets the view. Each button's
' click handler calls into that viewer.
#Region "Imports Directives"
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Gr2D
#End Region

Public Class ParametricDefinitionsForm

    ''' <summary>
    ''' Declared WithEvents so the viewer's events can be handled here; it is created in the
    ''' constructor and is used by every later handler.
    ''' </summary>
    Public WithEvents Viewer As cGraphicViewerGDI

    Sub New()
        InitializeComponent()
        ' This must follow InitializeComponent, because piMain only exists once the designer code
        ' has run.
        Viewer = New cGraphicViewerGDI(piMain)
        With Viewer
            .ShowGrid = False
            .AllowSelect = False
            .AllowMove = False
        End With
    End Sub

    Private Sub ParametricDefinitionsForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Initialie toolstrip with custom 2D button.
        InitializeToolstrip2D()

        'Add custom cursors.
        Dim cursor1BMP As Bitmap = My.Resources.msViewRubberBandZoom20
        ' Named cursor3 as it stands; it becomes the second custom cursor, in slot 1.
        Dim cursor3BMP As Bitmap = My.Resources.msPan20
        Dim myCursor1 As New cZenleLixCursor()
        Dim myCursor3 As New cZenleLixCursor()
        ' New Cursor(2) gives an upper bound of 2, so the array has three slots; only slots 0 and
        ' 1 are filled below.
        Viewer.CustomCursors = New Cursor(2) {}
        ' The hotspot point (0,0) is the top-left corner of the bitmap.
        Viewer.CustomCursors(0) = myCursor1.CreateCursor(cursor1BMP, Nothing, New Point(0, 0), False)
        Viewer.CustomCursors(1) = myCursor3.CreateCursor(cursor3BMP, Nothing, New Point(0, 0), False)

        ' This turns on double buffering for the form itself, not for piMain.
        DoubleBuffered = True
    End Sub

    Private Sub ParametricDefinitionsForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' Resetting here fits the view to the control's size as it is first displayed, even if
        ' SetGraphicModel already reset it before the form was shown.
        Viewer.ResetView(True)

    End Sub

    ''' <summary>
    ''' Set the graphic model to be displayed
    ''' </summary>
    ''' <param name="inModel"></param>
    ''' <remarks></remarks>
    Friend Sub SetGraphicModel(ByVal inCaption As String, ByVal inModel As cGraphicModel)

        ' The interpolated ": " gives a title such as "Parametric Definitions: Beam" for the
        ' caption "Beam".
        Text = $"Parametric Definitions{": "}{inCaption}"

        With Viewer
            ' The viewer gets a new model of its own, and only inModel's object list is added to
            ' it, so the caller's model object is never assigned to the viewer.
            .GraphicModel = New cGraphicModel
            .GraphicModel.GrObjects.Clear()
            .GraphicModel.GrObjects.AddRange(inModel.GrObjects)
            ' The bounds come from the constants 0, 0, 1, 1 and are not computed from the objects,
            ' so the reset view fits this fixed extent.
            .GraphicModel.ProjectedBounds = New sBounds2D(0.0, 0.0, 1.0, 1.0)
            ' This sets a margin of 0.1 on each of the four sides. The view is then reset so the
            ' new margins and bounds take effect at once.
            .SetMargins(0.1, 0.1, 0.1, 0.1)
            .ResetView(True)
        End With

    End Sub

#Region " Private Toolstrips 2D "
    ''' <summary>
    ''' These buttons are created in code during Load rather than by the designer. Because they are
    ''' WithEvents, the Handles clauses below attach as soon as each field is assigned.
    ''' </summary>
    Private WithEvents ParamsToolRubbeZoom As System.Windows.Forms.ToolStripButton 'RubberbandZoom button
    Private WithEvents ParamsToolReset As System.Windows.Forms.ToolStripButton 'Restore Full view button
    Private WithEvents ParamsToolZoomPrev As System.Windows.Forms.ToolStripButton 'Zoom prev button
    Private WithEvents ParamsToolZoomIn As System.Windows.Forms.ToolStripButton 'Zoom in button
    Private WithEvents ParamsToolZoomOut As System.Windows.Forms.ToolStripButton 'Zoom out button
    Private WithEvents ParamsToolPan As System.Windows.Forms.ToolStripButton  'Pan graphics button

    ''' <summary>
    ''' The buttons are added to tsParams in the order listed, which sets their order on the strip
    ''' from left to right.
    ''' </summary>
    Private Sub InitializeToolstrip2D()

        'Create RubberbandZoom button. 
        ParamsToolRubbeZoom = New System.Windows.Forms.ToolStripButton With
            {
            .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image,
            .Image = My.Resources.msViewRubberBandZoom20,
            .ImageTransparentColor = System.Drawing.Color.White,
            .Size = New System.Drawing.Size(24, 24),
            .Name = "ParamsToolRubbeZoom",
            .Text = "Rubber Band Zoom",
            .ToolTipText = "Rubber Band Zoom"
        }

        'Create Restore Full view button 
        ParamsToolReset = New System.Windows.Forms.ToolStripButton With
            {
            .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image,
            .Image = My.Resources.tsRestoreFullView20,
            .ImageTransparentColor = System.Drawing.Color.White,
            .Size = New System.Drawing.Size(24, 24),
            .Name = "ParamsToolReset",
            .Text = "Restore Full View",
            .ToolTipText = "Restore Full View"
        }

        'Create Zoom prev button 
        ParamsToolZoomPrev = New System.Windows.Forms.ToolStripButton With
            {
            .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image,
            .Image = My.Resources.msViewPreviousZoom20,
            .ImageTransparentColor = System.Drawing.Color.White,
            .Size = New System.Drawing.Size(24, 24),
            .Name = "ParamsToolZoomPrev",
            .Text = "Previous Zoom",
            .ToolTipText = "Previous Zoom"
        }

        'Create Zoom in button 
        ParamsToolZoomIn = New System.Windows.Forms.ToolStripButton With
            {
            .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image,
            .Image = My.Resources.tsZoomInOneStep20,
            .ImageTransparentColor = System.Drawing.Color.White,
            .Size = New System.Drawing.Size(24, 24),
            .Text = "Zoom-In One Step",
            .Name = "ParamsToolZoomIn",
            .ToolTipText = "Zoom-In One Step"
        }

        'Create Zoom out button 
        ParamsToolZoomOut = New System.Windows.Forms.ToolStripButton With
            {
            .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image,
            .Image = My.Resources.tsZoomOutOneStep20,
            .ImageTransparentColor = System.Drawing.Color.White,
            .Size = New System.Drawing.Size(24, 24),
            .Name = "ParamsToolZoomOut",
            .Text = "Zoom-Out One Step",
            .ToolTipText = "Zoom-Out One Step"
        }

        'Create pan button. 
        ParamsToolPan = New System.Windows.Forms.ToolStripButton With
            {
            .DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image,
            .Image = My.Resources.msPan20,
            .ImageTransparentColor = System.Drawing.Color.White,
            .Size = New System.Drawing.Size(24, 24),
            .Name = "ParamsToolPan",
            .Text = "Pan",
            .ToolTipText = "Pan"
        }

        'Add new buttons and standard viewer buttons.
        tsParams.Items.AddRange(New System.Windows.Forms.ToolStripItem() {
            ParamsToolRubbeZoom,
            ParamsToolReset,
            ParamsToolZoomPrev,
            ParamsToolZoomIn,
            ParamsToolZoomOut,
            ParamsToolPan})

    End Sub

    'RubberbandZoom click
    Private Sub ParamsToolRubbeZoom_Click(sender As Object, e As EventArgs) Handles ParamsToolRubbeZoom.Click
        ' This only switches the viewer's interaction mode; the zoom itself happens through later
        ' mouse input on the viewer.
        Viewer.DrawMode = GrViewerModes.RUBBERZOOM
    End Sub

    'Execute Zoom previous
    Private Sub ParamsToolZoomPrev_Click(sender As Object, e As EventArgs) Handles ParamsToolZoomPrev.Click
        ' This returns to the viewer's previous zoom state.
        Viewer.ZoomPrevious()
    End Sub

    'Execute Restore full view
    Private Sub ParamsToolReset_Click(sender As Object, e As EventArgs) Handles ParamsToolReset.Click
        ' This is the same full reset that runs when the form is first shown.
        Viewer.ResetView(True)
    End Sub

    'Execute Zoom In one step
    Private Sub ParamsToolZoomIn_Click(sender As Object, e As EventArgs) Handles ParamsToolZoomIn.Click
        ' The zoom-in and zoom-out buttons pass the same 0.1 argument.
        Viewer.ZoomIn(0.1)
    End Sub

    'Execute Zoom out one step
    Private Sub ParamsToolZoomOut_Click(sender As Object, e As EventArgs) Handles ParamsToolZoomOut.Click
        Viewer.ZoomOut(0.1)
    End Sub

    'Execute pan
    Private Sub ParamsToolPan_Click(sender As Object, e As EventArgs) Handles ParamsToolPan.Click
        ' Like rubber-band zoom, this only changes the mode; the view pans during later mouse
        ' dragging.
        Viewer.DrawMode = GrViewerModes.PAN
    End Sub
#End Region

End Class
