' Routes view commands and the rendering of a BridgePierFrame to the model view forms held in
' shared fields. Zoom, pan, rotate, walk and refresh calls go only to CurrentGraphicsForm and do
' nothing while it is Nothing. DisplayObject pushes an object to every form in GraphicsForms. For
' 3D display the object is stored in Model and converted into SapModel, and the private builders
' read those two fields, so they depend on DisplayObject3D having set them first.
Imports ZENLELIX.NAUtil.Gr2D
Imports ZENLELIX.NAUtil.Gr3D


Public Class ModelViewHandler

#Region " DECLARATIONS "
    ''' <summary>
    ''' Target of every view command forwarder below; DisposeCurrentGraphicsForm clears it.
    ''' </summary>
    Friend Shared CurrentGraphicsForm As ModelViewForm
    Friend Shared CurrentGrViewer As ZENLELIX.NAUtil.Gr2D.cGraphicViewerGDI
    Friend Shared Current3DCanvas As Canvas3D
    ''' <summary>
    ''' DisplayObject iterates this list regardless of which form is current.
    ''' </summary>
    Friend Shared GraphicsForms As New List(Of ModelViewForm)
#End Region

    ''' <summary>
    ''' Both are set by DisplayObject3D. GetModelData reads Model, and the frame and area builders
    ''' read SapModel.
    ''' </summary>
    Friend Shared SapModel As cSapModel
    Friend Shared Model As BridgePierFrame


#Region " CONSTRUCTORS "

    ''' <summary>
    ''' The form is hidden before it is closed and disposed. The reference is cleared even when it
    ''' was already Nothing, so the mode and shown properties report False afterward.
    ''' </summary>
    Friend Shared Sub DisposeCurrentGraphicsForm()
        If CurrentGraphicsForm IsNot Nothing Then
            CurrentGraphicsForm.Visible = False
            CurrentGraphicsForm.Close()
            CurrentGraphicsForm.Dispose()
        End If
        CurrentGraphicsForm = Nothing
    End Sub


#End Region

#Region " SERVICES "

    Friend Shared ReadOnly Property IsCurrentGraphicsFormShown As Boolean
        Get
            ' AndAlso short-circuits, so a missing form reads as not shown instead of throwing.
            Return (CurrentGraphicsForm IsNot Nothing) AndAlso Not CurrentGraphicsForm.IsHidden
        End Get
    End Property

    Friend Shared ReadOnly Property IsCurrentGraphicsForm2DMode As Boolean
        Get
            Return (CurrentGraphicsForm IsNot Nothing) AndAlso CurrentGraphicsForm.IsIn2DMode
        End Get
    End Property

    Friend Shared ReadOnly Property IsCurrentGraphicsForm3DMode As Boolean
        Get
            Return (CurrentGraphicsForm IsNot Nothing) AndAlso CurrentGraphicsForm.IsIn3DMode
        End Get
    End Property

    Friend Shared Sub RubberBandZoom()
        If CurrentGraphicsForm IsNot Nothing Then
            CurrentGraphicsForm.RubberBandZoom()
        End If
    End Sub

    Friend Shared Sub RestoreFullView()
        If CurrentGraphicsForm IsNot Nothing Then
            CurrentGraphicsForm.RestoreFullView()
        End If
    End Sub

    Friend Shared Sub PreviousZoom()
        If CurrentGraphicsForm IsNot Nothing Then
            CurrentGraphicsForm.PreviousZoom()
        End If
    End Sub

    Friend Shared Sub ZoomInOneStep()
        If CurrentGraphicsForm IsNot Nothing Then
            CurrentGraphicsForm.ZoomInOneStep()
        End If
    End Sub

    Friend Shared Sub ZoomOutOneStep()
        If CurrentGraphicsForm IsNot Nothing Then
            CurrentGraphicsForm.ZoomOutOneStep()
        End If
    End Sub

    Friend Shared Sub Pan()
        If CurrentGraphicsForm IsNot Nothing Then
            CurrentGraphicsForm.Pan()
        End If
    End Sub

    Friend Shared Sub Rotate()
        If CurrentGraphicsForm IsNot Nothing Then
            CurrentGraphicsForm.Rotate()
        End If
    End Sub

    Friend Shared Sub Walk()
        If CurrentGraphicsForm IsNot Nothing Then
            CurrentGraphicsForm.Walk()
        End If
    End Sub
    Friend Shared Sub RefreshDisplayView()
        If CurrentGraphicsForm IsNot Nothing Then
            CurrentGraphicsForm.RefreshDisplayView()
        End If
    End Sub
    ''' <summary>
    ''' The optional flag defaults to True and is handed to the form unchanged.
    ''' </summary>
    Friend Shared Sub RefreshDrawingsView(Optional ByVal inRestBounds As Boolean = True)
        If CurrentGraphicsForm IsNot Nothing Then
            CurrentGraphicsForm.RefreshDrawingsView(inRestBounds)
        End If
    End Sub

    ''' <summary>
    ''' Both helpers receive each form, and each helper returns early unless the form is in its own
    ''' mode.
    ''' </summary>
    Friend Shared Sub DisplayObject(inObj As BridgePierFrame)
        For i As Integer = 0 To GraphicsForms.Count - 1
            DisplayObject2D(GraphicsForms(i), inObj)
            DisplayObject3D(GraphicsForms(i), inObj)
        Next i
    End Sub


    Private Shared Sub DisplayObject2D(inForm As ModelViewForm, inObj As BridgePierFrame)
        If Not inForm.IsIn2DMode Then
            Return
        End If
        ' The display is cleared and grid, snapping and selection are switched off, so the drawing
        ' shows as a non-selectable picture on white.
        inForm.picMain2D.Viewer.ClearDisplay()
        Dim grv As ZENLELIX.NAUtil.Gr2D.cGraphicViewerGDI = inForm.picMain2D.Viewer
        grv.ShowGrid = False
        grv.SnapGrid = False
        grv.AllowSelect = False
        grv.BackColor = Color.White
        Dim gm As ZENLELIX.NAUtil.Gr2D.cGraphicModel = inObj.SubPropertyObject.GetGrapicModel(False)
        grv.GraphicModel = gm
        ' Projected bounds are fixed to the unit box and margins of 0.1 are set on every side
        ' before ResetView(True) refits the view.
        grv.GraphicModel.ProjectedBounds = New ZENLELIX.NAUtil.Gr2D.sBounds2D(0, 0, 1, 1)
        grv.SetMargins(0.1, 0.1, 0.1, 0.1)
        grv.ResetView(True)
    End Sub

    Private Shared Sub DisplayObject3D(inForm As ModelViewForm, inObj As BridgePierFrame)
        If Not inForm.IsIn3DMode Then
            Return
        End If

        ' Order matters: Model must be set before GetModelForSAP and GetModelData read it. The
        ' camera is aimed at the model's bounds before the solids are rendered, and then the view
        ' is zoomed to fit.
        Model = inObj
        SapModel = Model.GetModelForSAP(XApp.DisplayOptions.MeshOptions, Nothing, False)
        inForm.picMain3D.InitializeView3DEyeFocus(Model.ComputeBounds)
        inForm.picMain3D.RenderSolids(GetModelData())
        inForm.picMain3D.RestoreFullView()

    End Sub

    ''' <summary>
    ''' Flattens the model's triangles into a vertex array, three vertices per triangle. Each
    ''' triangle is written as Pt3, Pt2, Pt1, which reverses its point order, with each point's own
    ''' normal and texture coordinates (0,0), (1,0), (0,1). Items that are not cGMTriangle are
    ''' skipped; e.g. 4 items of which 3 are triangles allocate 12 slots, leave items at 8, and trim
    ''' the result to 9 vertices.
    ''' </summary>
    Private Shared Function GetModelData() As ZENLELIX.ZenvoTia.DX11.Graphics.Model.ModelFormat()
        Dim mshs = Model.GetTriangles(XApp.DisplaySettings)
        Dim cnt = mshs.Items.Count
        ' Sized for the case where every item is a triangle. The variable items holds the index of
        ' the last written vertex and starts at -1.
        Dim inData(cnt * 3 - 1) As ZENLELIX.ZenvoTia.DX11.Graphics.Model.ModelFormat
        Dim items = -1
        For i As Integer = 0 To cnt - 1
            If TypeOf mshs(i) Is ZENLELIX.NAUtil.Gr3D.cGMTriangle Then
                Dim tri As ZENLELIX.NAUtil.Gr3D.cGMTriangle = CType(mshs(i), ZENLELIX.NAUtil.Gr3D.cGMTriangle)
                items += 1
                With inData(items)
                    .x = tri.Pt3.X : .y = tri.Pt3.Y : .z = tri.Pt3.Z
                    .nx = tri.N3.X : .ny = tri.N3.Y : .nz = tri.N3.Z
                    .tu = 0 : .tv = 0
                End With
                items += 1
                With inData(items)
                    .x = tri.Pt2.X : .y = tri.Pt2.Y : .z = tri.Pt2.Z
                    .nx = tri.N2.X : .ny = tri.N2.Y : .nz = tri.N2.Z
                    .tu = 1 : .tv = 0
                End With
                items += 1
                With inData(items)
                    .x = tri.Pt1.X : .y = tri.Pt1.Y : .z = tri.Pt1.Z
                    .nx = tri.N1.X : .ny = tri.N1.Y : .nz = tri.N1.Z
                    .tu = 0 : .tv = 1
                End With
            End If
        Next
        If items > -1 Then
            ReDim Preserve inData(items)
        Else
            ' With no triangles the result is an empty array, not one holding unused default
            ' entries.
            ReDim inData(-1)
        End If
        Return inData
    End Function

    ''' <summary>
    ''' Builds one two-vertex line per non-null frame, from (X1,Y1,Z1) to (X2,Y2,Z2). Both ends are
    ''' coloured from the frame's material usage, with 1 as the second argument of GetColorOf.
    ''' </summary>
    Private Shared Function GetModelFrameLines() As List(Of ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat())
        Dim inData As New List(Of ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat())
        For i As Integer = 0 To SapModel.Frames.Count - 1
            If SapModel.Frames(i) IsNot Nothing Then
                Dim obj = SapModel.Frames(i)
                Dim clr = XApp.DisplayOptions.GetColorOf(obj.FrameProp.MatUsage, 1)
                Dim fl(1) As ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat
                fl(0) = New ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat
                With fl(0)
                    .x = obj.X1 : .y = obj.Y1 : .z = obj.Z1
                    .clr = clr
                End With
                fl(1) = New ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat
                With fl(1)
                    .x = obj.X2 : .y = obj.Y2 : .z = obj.Z2
                    .clr = clr
                End With
                inData.Add(fl)
            End If

        Next
        Return inData
    End Function

    ''' <summary>
    ''' Splits each non-null area into two vertex arrays from its points 1 to 4. td1 receives points
    ''' 1, 2, 3 and td2 receives points 1, 3, 4, which gives two triangles sharing the 1-3 diagonal.
    ''' Point 0 and any point past 4 are not used, and colours pass 0.5 instead of 1 to GetColorOf.
    ''' </summary>
    Private Shared Function GetModelAreasUnshaded() As List(Of ZENLELIX.ZenvoTia.DX11.Graphics.UnShaddedAreas.ModelFormat())
        Dim inData As New List(Of ZENLELIX.ZenvoTia.DX11.Graphics.UnShaddedAreas.ModelFormat())
        For i As Integer = 0 To SapModel.Areas.Count - 1
            If SapModel.Areas(i) IsNot Nothing Then
                Dim obj = SapModel.Areas(i)
                Dim clr = XApp.DisplayOptions.GetColorOf(obj.MatUsage, 0.5)
                Dim td1(-1) As ZENLELIX.ZenvoTia.DX11.Graphics.UnShaddedAreas.ModelFormat
                Dim td2(-1) As ZENLELIX.ZenvoTia.DX11.Graphics.UnShaddedAreas.ModelFormat
                For j As Integer = 1 To obj.Points.Count - 1
                    Dim pt = obj.Points(j)
                    Dim du As New ZENLELIX.ZenvoTia.DX11.Graphics.UnShaddedAreas.ModelFormat()
                    du.x = pt.X : du.y = pt.Y : du.z = pt.Z
                    du.clr = clr
                    If j = 1 Or j = 3 Then
                        ' ReDim Preserve to the current Count grows the array by one slot, which
                        ' is then filled.
                        ReDim Preserve td1(td1.Count) : td1(td1.Count - 1) = du
                        ReDim Preserve td2(td2.Count) : td2(td2.Count - 1) = du
                    ElseIf j = 2 Then
                        ReDim Preserve td1(td1.Count) : td1(td1.Count - 1) = du
                    ElseIf j = 4 Then
                        ReDim Preserve td2(td2.Count) : td2(td2.Count - 1) = du
                    End If
                Next
                inData.Add(td1)
                inData.Add(td2)
            End If

        Next
        Return inData
    End Function
    ''' <summary>
    ''' Emits each non-null area's outline as separate two-vertex segments, one per point from index
    ''' 1 on.
    ''' </summary>
    Private Shared Function GetModelLines() As List(Of ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat())
        Dim inData As New List(Of ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat())
        For i As Integer = 0 To SapModel.Areas.Count - 1
            If SapModel.Areas(i) IsNot Nothing Then
                Dim obj = SapModel.Areas(i)
                Dim clr = XApp.DisplayOptions.GetColorOf(obj.MatUsage, 1)
                For j As Integer = 1 To obj.Points.Count - 1
                    ' Wraps the next index within 1 to Count - 1 to close the polygon. For points
                    ' 1 to 4 (Count 5), j = 4 gives (4 Mod 4) + 1 = 1, which joins the last point
                    ' back to the first.
                    Dim idxn = (j Mod (obj.Points.Count - 1)) + 1
                    Dim ptjp = obj.Points(j)
                    Dim ptjn = obj.Points(idxn)
                    Dim fl(1) As ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat
                    Dim pt As New ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat()
                    pt.x = ptjp.X : pt.y = ptjp.Y : pt.z = ptjp.Z
                    pt.clr = clr
                    fl(0) = pt
                    pt = New ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat()
                    pt.x = ptjn.X : pt.y = ptjn.Y : pt.z = ptjn.Z
                    pt.clr = clr
                    fl(1) = pt
                    inData.Add(fl)

                Next
            End If
        Next
        Return inData
    End Function
#End Region

End Class
