''' <summary>
''' Routes view commands and model display to the model view forms through shared fields, so callers
''' need no instance. Zoom, pan, rotate, walk and refresh calls are forwarded to CurrentGraphicsForm
''' and do nothing when no form is current. DisplayObject sends one BridgePierFrame to every form in
''' GraphicsForms. Forms in 2D mode receive the object's graphic model; forms in 3D mode receive
''' solids built from a triangle list. The 3D path first stores the object in Model and derives
''' SapModel from it, because GetModelData and the line and area builders read those shared fields
''' instead of taking parameters.
''' </summary>
Public Class ModelViewHandler
  Friend Shared CurrentGraphicsForm As ModelViewForm
  Friend Shared CurrentGrViewer As ZENLELIX.NAUtil.Gr2D.cGraphicViewerGDI
  Friend Shared Current3DCanvas As Canvas3D
  ''' <summary>
  ''' DisplayObject iterates this list, while the view commands act only on CurrentGraphicsForm.
  ''' </summary>
  Friend Shared GraphicsForms As New List(Of ModelViewForm)
  Friend Shared Model As BridgePierFrame
  ''' <summary>
  ''' Rebuilt from Model on each 3D display; the frame-line, unshaded-area and edge-line builders
  ''' read its Frames and Areas.
  ''' </summary>
  Friend Shared SapModel As cSapModel
 '--------------------------------------------------------------------------------------------------
  Friend Shared Sub DisposeCurrentGraphicsForm()
    If CurrentGraphicsForm Is Nothing Then Exit Sub

    CurrentGraphicsForm.Visible = False
    CurrentGraphicsForm.Close()
    CurrentGraphicsForm.Dispose()
    ' Clearing the field makes the mode properties report False and turns the forwarding methods
    ' into no-ops.
    CurrentGraphicsForm = Nothing
  End Sub
  '-
  Friend Shared ReadOnly Property IsCurrentGraphicsFormShown As Boolean
    Get
      ' AndAlso skips the IsHidden check when no form is set, so the property returns False
      ' instead of failing.
      Return CurrentGraphicsForm IsNot Nothing _
        AndAlso CurrentGraphicsForm.IsHidden = False
    End Get
  End Property
  '-
  Friend Shared ReadOnly Property IsCurrentGraphicsForm2DMode As Boolean
    Get
      Return CurrentGraphicsForm IsNot Nothing AndAlso
        CurrentGraphicsForm.IsIn2DMode
    End Get
  End Property
  '-
  Friend Shared ReadOnly Property IsCurrentGraphicsForm3DMode As Boolean
    Get
      Return CurrentGraphicsForm IsNot Nothing AndAlso
        CurrentGraphicsForm.IsIn3DMode
    End Get
  End Property
  '--------------------------------------------------------------------------------------------------
  Friend Shared Sub RubberBandZoom()
    ' Each view command below forwards to the current form and is silently skipped when no form is
    ' set.
    If CurrentGraphicsForm IsNot Nothing Then _
      CurrentGraphicsForm.RubberBandZoom()
  End Sub
  '-
  Friend Shared Sub RestoreFullView()
    If CurrentGraphicsForm Is Nothing Then Exit Sub

    CurrentGraphicsForm.RestoreFullView()
  End Sub
  '-
  Friend Shared Sub PreviousZoom()
    If CurrentGraphicsForm IsNot Nothing Then CurrentGraphicsForm.PreviousZoom()
  End Sub
  '-
  Friend Shared Sub ZoomInOneStep()
    If CurrentGraphicsForm Is Nothing Then Exit Sub

    CurrentGraphicsForm.ZoomInOneStep()
  End Sub
  '-
  Friend Shared Sub ZoomOutOneStep()
    If CurrentGraphicsForm IsNot Nothing Then _
      CurrentGraphicsForm.ZoomOutOneStep()
  End Sub
  '-
  Friend Shared Sub Pan()
    If CurrentGraphicsForm IsNot Nothing Then CurrentGraphicsForm.Pan()
  End Sub
  '-
  Friend Shared Sub Rotate()
    If CurrentGraphicsForm IsNot Nothing Then CurrentGraphicsForm.Rotate()
  End Sub
  '-
  Friend Shared Sub Walk()
    If CurrentGraphicsForm IsNot Nothing Then CurrentGraphicsForm.Walk()
  End Sub
  '--------------------------------------------------------------------------------------------------
  Friend Shared Sub RefreshDisplayView()
    If CurrentGraphicsForm Is Nothing Then Exit Sub

    CurrentGraphicsForm.RefreshDisplayView()
  End Sub
  '-
  Friend Shared Sub RefreshDrawingsView(
    Optional inRestBounds As Boolean = True
  )
    If CurrentGraphicsForm Is Nothing Then Exit Sub

    CurrentGraphicsForm.RefreshDrawingsView(inRestBounds)
  End Sub
  '--------------------------------------------------------------------------------------------------
  Friend Shared Sub DisplayObject(
    inObj As BridgePierFrame
  )
    ' Each form is passed to both helpers, and each helper returns early unless the form is in its
    ' mode, so a form receives only the rendering for its current mode.
    For i = 0 To GraphicsForms.Count - 1
      DisplayObject2D(GraphicsForms(i), inObj)
      DisplayObject3D(GraphicsForms(i), inObj)
    Next
  End Sub
  '-
  Private Shared Sub DisplayObject2D(
    inForm As ModelViewForm,
    inObj As BridgePierFrame
  )
    If Not inForm.IsIn2DMode Then Exit Sub

    With inForm.picMain2D.Viewer
      ' The display is cleared, and grid, snapping and selection are turned off, before the new
      ' graphic model is attached.
      .ClearDisplay()
      .ShowGrid = False
      .SnapGrid = False
      .AllowSelect = False
      .BackColor = Color.White

      .GraphicModel = inObj.SubPropertyObject().GetGrapicModel(False)

      ' ProjectedBounds is set to the unit square from (0,0) to (1,1) before margins of 0.1 are
      ' applied on each side and the view is reset.
      .GraphicModel.ProjectedBounds = New ZENLELIX.NAUtil.Gr2D.sBounds2D(
        0, 0, 1, 1
      )

      .SetMargins(0.1, 0.1, 0.1, 0.1)
      .ResetView(True)
    End With
  End Sub
  '-
  Private Shared Sub DisplayObject3D(
    inForm As ModelViewForm,
    inObj As BridgePierFrame
  )
    If Not inForm.IsIn3DMode Then Exit Sub

    ' Must be assigned before GetModelData runs below, because that function reads this shared
    ' field.
    Model = inObj

    SapModel = Model.GetModelForSAP(
      xApp.DisplayOptions.MeshOptions, Nothing, False
    )

    ' The camera is set from the model's bounds before the solids are rendered; RestoreFullView
    ' then fits the view.
    inForm.picMain3D.InitializeView3DEyeFocus(
      Model.ComputeBounds()
    )

    ' Without AddressOf, GetModelData is called here, and its vertex array is the argument to
    ' RenderSolids.
    inForm.picMain3D.RenderSolids(GetModelData)
    inForm.picMain3D.RestoreFullView()
  End Sub
  '--------------------------------------------------------------------------------------------------
  Private Shared Function GetModelData() As ZENLELIX.ZenvoTia.DX11.Graphics.Model.ModelFormat()
    ' Turns each triangle entity into three vertices, each carrying position, normal and a texture
    ' coordinate, into one flat array.
    Dim ent = Model.GetTriangles(xApp.DisplaySettings)
    Dim iMax As Integer = ent.Items.Count
    ' Sized for the case where every entity is a triangle, at three slots per item: 10 items give
    ' indices 0 to 29, and zero items give an upper bound of -1, which is an empty array.
    Dim outData(iMax * 3 - 1) As ZENLELIX.ZenvoTia.DX11.Graphics.Model.ModelFormat
    Dim cnt As Integer = -1
    For i As Integer = 0 To iMax - 1
      ' Non-triangle entities are skipped, which leaves unused slots at the end for the ReDim
      ' below to trim.
      If TypeOf ent(i) Is ZENLELIX.NAUtil.Gr3D.cGMTriangle Then
        Dim tri = DirectCast(ent(i), ZENLELIX.NAUtil.Gr3D.cGMTriangle)
        cnt += 1
        ' Vertices are written in the order Pt3, Pt2, Pt1, the reverse of the point numbering,
        ' paired with texture coordinates (0,0), (1,0) and (0,1) in that order.
        With outData(cnt)
          .x = CSng(tri.Pt3.X)
          .y = CSng(tri.Pt3.Y)
          .z = CSng(tri.Pt3.Z)
          .nx = CSng(tri.N3.X)
          .ny = CSng(tri.N3.Y)
          .nz = CSng(tri.N3.Z)
          .tu = 0
          .tv = 0
        End With

        cnt += 1
        With outData(cnt)
          .x = CSng(tri.Pt2.X)
          .y = CSng(tri.Pt2.Y)
          .z = CSng(tri.Pt2.Z)
          .nx = CSng(tri.N2.X)
          .ny = CSng(tri.N2.Y)
          .nz = CSng(tri.N2.Z)
          .tu = 1
          .tv = 0
        End With

        cnt += 1
        With outData(cnt)
          .x = CSng(tri.Pt1.X)
          .y = CSng(tri.Pt1.Y)
          .z = CSng(tri.Pt1.Z)
          .nx = CSng(tri.N1.X)
          .ny = CSng(tri.N1.Y)
          .nz = CSng(tri.N1.Z)
          .tu = 0
          .tv = 1
        End With
      End If
    Next

    ' cnt is the last written index. With 4 items of which 3 are triangles, cnt ends at 8 and the
    ' array shrinks from 12 slots to 9. With no triangles, cnt stays -1 and the array becomes
    ' empty.
    If cnt < outData.Length - 1 Then _
      ReDim Preserve outData(cnt)

    Return outData
  End Function
  '-
  Private Shared Function GetModelFrameLines() As List(Of ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat())
    Dim out As New List(Of ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat())
    ' Builds one line per non-null frame, from (X1,Y1,Z1) to (X2,Y2,Z2), with both ends in the
    ' colour returned for the frame's material usage with 1 as the second argument.
    For i = 0 To SapModel.Frames.Count - 1
      If SapModel.Frames(i) Is Nothing Then Continue For
      Dim frame = SapModel.Frames(i)

      Dim clr As SharpDX.Color4 = xApp.DisplayOptions.GetColorOf(
        frame.FrameProp.MatUsage, 1
      )

      Dim data(2) As ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat

      data(0) = New ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat
      With data(0)
        .x = CSng(frame.X1)
        .y = CSng(frame.Y1)
        .z = CSng(frame.Z1)
        .clr = clr
      End With
      data(1) = New ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat
      With data(1)
        .x = CSng(frame.X2)
        .y = CSng(frame.Y2)
        .z = CSng(frame.Z2)
        .clr = clr
      End With

      out.Add(data)
    Next

    Return out
  End Function
  '-
  Private Shared Function GetModelAreasUnshaded() As List(Of ZENLELIX.ZenvoTia.DX11.Graphics.UnShaddedAreas.ModelFormat())
    Dim out As New List(Of ZENLELIX.ZenvoTia.DX11.Graphics.UnShaddedAreas.ModelFormat())
    For i = 0 To SapModel.Areas.Count - 1
      If SapModel.Areas(i) Is Nothing Then Continue For
      Dim area = SapModel.Areas(i)

      Dim clr As SharpDX.Color4 = xApp.DisplayOptions.GetColorOf(
        area.MatUsage, 0.5
      )

      ' A bound of -1 creates an empty array, and each ReDim Preserve below grows it by one
      ' element.
      Dim dataTr(-1) As ZENLELIX.ZenvoTia.DX11.Graphics.UnShaddedAreas.ModelFormat
      Dim dataBr(-1) As ZENLELIX.ZenvoTia.DX11.Graphics.UnShaddedAreas.ModelFormat

      ' Reading starts at index 1, so point 0 is never used. For points 1 to 4, the first array
      ' gets (1,2,3) and the second gets (1,3,4), splitting the area along the 1-3 diagonal.
      ' Points past 4 are ignored.
      For ii = 1 To area.Points.Count - 1
        Dim pt = area.Points(ii)

        Dim ptobj As New ZENLELIX.ZenvoTia.DX11.Graphics.UnShaddedAreas.ModelFormat
        With ptobj
          .x = CSng(pt.X)
          .y = CSng(pt.Y)
          .z = CSng(pt.Z)
          .clr = clr
        End With

        If ii = 1 Or ii = 3 Then
          ReDim Preserve dataTr(dataTr.Count)
          dataTr(dataTr.Count - 1) = ptobj

          ReDim Preserve dataBr(dataBr.Count)
          dataBr(dataBr.Count - 1) = ptobj
        ElseIf ii = 2 Then
          ReDim Preserve dataTr(dataTr.Count)
          dataTr(dataTr.Count - 1) = ptobj

        ElseIf ii = 4 Then
          ReDim Preserve dataBr(dataBr.Count)
          dataBr(dataBr.Count - 1) = ptobj

        End If
      Next

      ' Two arrays are added for every area, even when the area has fewer than four points and one
      ' of the arrays holds fewer than three.
      out.Add(dataTr)
      out.Add(dataBr)
    Next

    Return out
  End Function
  '-
  Private Shared Function GetModelLines() As List(Of ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat())
    Dim out As New List(Of ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat())
    For i = 0 To SapModel.Areas.Count - 1
      If SapModel.Areas(i) Is Nothing Then Continue For
      Dim area = SapModel.Areas(i)

      Dim clr As SharpDX.Color4 = xApp.DisplayOptions.GetColorOf(
        area.MatUsage, 1
      )

      Dim data() As ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat

      For ii = 1 To area.Points.Count - 1
        ' Index of the next point, wrapping back to 1. With points 1 to 4 (Count 5), ii=4 gives 4
        ' Mod 4 + 1 = 1, which closes the outline with one line per edge.
        Dim iiMap = ii Mod (
          area.Points.Count - 1
          ) + 1
        Dim pt = area.Points(ii)
        Dim pt2 = area.Points(iiMap)

        data = New ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat(2) {}

        Dim ptobj As New ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat
        With ptobj
          .x = CSng(pt.X)
          .y = CSng(pt.Y)
          .z = CSng(pt.Z)
          .clr = clr
        End With
        data(0) = ptobj

        Dim ptobj2 As New ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat
        With ptobj2
          .x = CSng(pt2.X)
          .y = CSng(pt2.Y)
          .z = CSng(pt2.Z)
          .clr = clr
        End With
        data(1) = ptobj2

        ' Each edge is stored as its own array, so the list holds one entry per edge rather than
        ' one per area.
        out.Add(data)
      Next
    Next

    Return out
  End Function
End Class
