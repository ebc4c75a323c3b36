''' <summary>
''' Debug window of the mesher: draws what modMeshingDisplayData last stored, either the nodes, elements and
''' boundary loops (SetEntitiesForDisplay) or the points, entities and subregions
''' (SetSubregionsForDisplay), scaled to fit the window.
''' </summary>
Public Class frmMeshingDisplay
    Inherits Form

    ''' <summary>
    ''' Read only by DrawMesh. It fills each boundary loop light yellow before the blue outline is
    ''' drawn, so the element outlines drawn later stay on top.
    ''' </summary>
    Public FillPoly As Boolean
    Public FillElement As Boolean
    Public DisplayBoundaryName As Boolean
    Public DisplayElemementName As Boolean
    ''' <summary>
    ''' Used by both drawings: DrawMesh shows node numbers and DrawSubregions shows point names.
    ''' </summary>
    Public DisplayPointName As Boolean
    ''' <summary>Subregion and sequence drawn highlighted; 0 draws them all alike.</summary>
    Public CurrentReg As Integer
    Public CurrentSeq As Integer

    ''' <summary>
    ''' SetScale sets these at the start of each paint and ToScreen reads them, so SetScale must run
    ''' before any point is mapped.
    ''' </summary>
    Private minX, minY, scaleXY As Double

    Public Sub New()
        Me.Name = "frmMeshingDisplay"
        Me.ClientSize = New Size(700, 600)
        Me.BackColor = Color.White
        ' Painting to a buffer avoids flicker, since every resize repaints the whole window.
        Me.DoubleBuffered = True
        Me.StartPosition = FormStartPosition.CenterScreen
    End Sub

    Protected Overrides Sub OnResize(e As EventArgs)
        MyBase.OnResize(e)
        ' The scale depends on ClientSize, so any resize needs a full repaint.
        Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim g As Graphics = e.Graphics
        ' The global flag picks one of the two data sets, and each branch computes its own scale.
        If DisplaySubregionInInformationForm Then
            DrawSubregions(g)
        Else
            DrawMesh(g)
        End If
    End Sub

    Private Sub SetScale(xs As List(Of Double), ys As List(Of Double))
        ' With no points the scale is 1, and minX and minY keep their previous values.
        If xs.Count = 0 Then scaleXY = 1 : Return
        minX = xs.Min : minY = ys.Min
        ' The tiny floor stops a division by zero when all points share an x or a y. Example: a
        ' 700 by 600 window with extents of 10 by 5 gives min(660/10, 560/5) = 66, so width
        ' governs and the aspect ratio is kept.
        Dim w As Double = Math.Max(xs.Max - minX, 0.000000001), h As Double = Math.Max(ys.Max - minY, 0.000000001)
        scaleXY = Math.Min((ClientSize.Width - 40) / w, (ClientSize.Height - 40) / h)
    End Sub

    Private Function ToScreen(x As Double, y As Double) As PointF
        ' Leaves a 20-pixel margin. The y axis is flipped so larger y draws higher, and minY lands
        ' 20 pixels above the bottom edge.
        Return New PointF(CSng(20 + (x - minX) * scaleXY), CSng(ClientSize.Height - 20 - (y - minY) * scaleXY))
    End Function

    Private Sub DrawMesh(g As Graphics)
        Dim xs As New List(Of Double), ys As New List(Of Double)
        ' Bounded by both the count and the array's upper bound, so a count larger than the array
        ' cannot index past its end.
        For i = 1 To Math.Min(NumberGlobalNodes, UBoundOf(GlobalNodes))
            xs.Add(GlobalNodes(i).x) : ys.Add(GlobalNodes(i).y)
        Next
        SetScale(xs, ys)
        For l = 1 To Math.Min(NumberGlobalboundloops, UBoundOf(Globalboundloops))
            Dim lp = Globalboundloops(l)
            Dim pts As New List(Of PointF)
            For k = 1 To lp.i_loop_nodes
                Dim n = lp.loop_nodes(k)
                ' Node numbers outside the array are skipped rather than drawn.
                If n >= 1 AndAlso n <= UBoundOf(GlobalNodes) Then pts.Add(ToScreen(GlobalNodes(n).x, GlobalNodes(n).y))
            Next
            ' A loop left with fewer than three valid points is not drawn.
            If pts.Count > 2 Then
                If FillPoly Then g.FillPolygon(Brushes.LightYellow, pts.ToArray)
                g.DrawPolygon(Pens.Blue, pts.ToArray)
                If DisplayBoundaryName AndAlso lp.subregion_name IsNot Nothing Then g.DrawString(New String(lp.subregion_name), Font, Brushes.Blue, pts(0))
            End If
        Next
        For i = 1 To Math.Min(NumberGlobalElements, UBoundOf(GlobalElements))
            Dim el = GlobalElements(i)
            Dim pts As New List(Of PointF)
            ' For a triangle, a node4 of 0 is dropped by the range check below, while a repeated
            ' corner just adds the same vertex twice.
            For Each n In {el.node1, el.node2, el.node3, el.node4}
                If n >= 1 AndAlso n <= UBoundOf(GlobalNodes) Then pts.Add(ToScreen(GlobalNodes(n).x, GlobalNodes(n).y))
            Next
            If pts.Count < 3 Then Continue For
            If FillElement Then g.FillPolygon(Brushes.LightGreen, pts.ToArray)
            g.DrawPolygon(Pens.Black, pts.ToArray)
            ' The label is placed at the mean of the element's corner points.
            If DisplayElemementName Then g.DrawString(i.ToString, Font, Brushes.DarkGreen, New PointF(pts.Average(Function(p) p.X), pts.Average(Function(p) p.Y)))
        Next
        If DisplayPointName Then
            For i = 1 To Math.Min(NumberGlobalNodes, UBoundOf(GlobalNodes))
                g.DrawString(i.ToString, Font, Brushes.Red, ToScreen(GlobalNodes(i).x, GlobalNodes(i).y))
            Next
        End If
    End Sub

    Private Sub DrawSubregions(g As Graphics)
        Dim xs As New List(Of Double), ys As New List(Of Double)
        For i = 1 To Math.Min(NumberGlobalPoints, UBoundOf(GlobalPoints))
            xs.Add(GlobalPoints(i).x) : ys.Add(GlobalPoints(i).y)
        Next
        SetScale(xs, ys)
        For i = 1 To Math.Min(NumberGlobalEntities, UBoundOf(GlobalEntities))
            Dim en = GlobalEntities(i)
            ' Entities whose end indices fall outside the points array are skipped.
            If en.ip_start < 1 OrElse en.ip_end < 1 OrElse en.ip_start > UBoundOf(GlobalPoints) OrElse en.ip_end > UBoundOf(GlobalPoints) Then Continue For
            g.DrawLine(Pens.Black, ToScreen(GlobalPoints(en.ip_start).x, GlobalPoints(en.ip_start).y), ToScreen(GlobalPoints(en.ip_end).x, GlobalPoints(en.ip_end).y))
        Next
        If DisplayPointName Then
            For i = 1 To Math.Min(NumberGlobalPoints, UBoundOf(GlobalPoints))
                If GlobalPoints(i).name IsNot Nothing Then g.DrawString(New String(GlobalPoints(i).name), Font, Brushes.Red, ToScreen(GlobalPoints(i).x, GlobalPoints(i).y))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns -1 for Nothing, so loops that run To UBoundOf(...) do not run at all.
    ''' </summary>
    Private Shared Function UBoundOf(a As Array) As Integer
        If a Is Nothing Then Return -1
        Return a.GetUpperBound(0)
    End Function
End Class
