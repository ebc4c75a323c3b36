Imports System.Drawing
Imports System.Windows.Forms

' Members of NAUtil that only 010 BriviNorCore uses: the sketches of the foundation templates
' (rectangles, circles, texts, images and dimension lines in a graphic model) and the GDI viewer
' that shows them in the template editor's picture boxes. (cBaseObject.Selected and its copy constructor,
' which 010 uses too, are in Common/ExtendedTemplates.vb.)

Namespace Gr2D

    Partial Public Structure cPoints2D
        ''' <summary>Appends a point after the last one (points count from index 1).</summary>
        Public Sub Add(ByVal inPt As sPoint2D)
            Dim n As Integer = Count()
            If Points Is Nothing Then ReDim Points(1) Else ReDim Preserve Points(n + 1)
            Points(n + 1) = inPt
        End Sub
    End Structure

    Partial Public Class cPolyLine2D
        Public Sub Move(ByVal inDx As Double, ByVal inDy As Double)
            Points.Move(inDx, inDy)
        End Sub

        Public Sub Rotate(ByVal inAngle As Double)
            Points.Rotate(inAngle)
        End Sub
    End Class

    ''' <summary>Which side of a section line is looked at.</summary>
    Public Enum SectionDirectionTypes
        View
        Reverse
    End Enum

    ''' <summary>The mark at an end of a section line.</summary>
    Public Enum SectionMarkTypes
        None
        Up_to_Observer
        Down_from_Observer
    End Enum

    Partial Public Class sSectionCut2D
        Public EndSymb As SectionMarkTypes
    End Class

    Partial Public Class cGraphicEntity
        ''' <summary>Moves the entity in its plane; a 2D entity ignores inDz.</summary>
        Public Sub Move(ByVal inDx As Double, ByVal inDy As Double, ByVal inDz As Double)
            Move(inDx, inDy)
        End Sub
    End Class

    Partial Public Class cDimLine2D
        ''' <summary>A dimension line given caption first: measures inPt1 to inPt2 at the offset of inPt3.</summary>
        Public Sub New(ByVal inCaption As String, ByVal inPt1 As sPoint2D, ByVal inPt2 As sPoint2D, ByVal inPt3 As sPoint2D)
            Me.New(inPt1, inPt2, inPt3, inCaption)
        End Sub
    End Class

    ''' <summary>The caption of a 2D view: its text and whether it is drawn.</summary>
    Public Class cViewCaption
        Public Text As String
        Public Visible As Boolean = True

        Public Shared Widening Operator CType(ByVal inText As String) As cViewCaption
            Return New cViewCaption With {.Text = inText}
        End Operator

        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    Partial Public Structure sView2D
        ''' <summary>Makes sure each entity list exists, so the view can be drawn and bounded.</summary>
        Public Sub UpdateEntitiesList()
            If Lines Is Nothing Then Lines = New List(Of cLine2D)
            If Areas Is Nothing Then Areas = New List(Of cPolygon2D)
            If DimLines Is Nothing Then DimLines = New List(Of cDimLine2D)
        End Sub
    End Structure

    Partial Public Class cGraphicModel
        ''' <summary>What the model draws: entities and views, in drawing order.</summary>
        Public GrObjects As New cGraphicObjects
    End Class

    ''' <summary>The entities and views of a drawing, drawn in the order they were added.</summary>
    Public Class cGraphicObjects
        Inherits List(Of Object)

        ''' <summary>Adds an entity; inKey names it (empty: unnamed).</summary>
        Public Overloads Sub Add(ByVal inObject As Object, ByVal inKey As String)
            MyBase.Add(inObject)
        End Sub

        ''' <summary>Moves every entity in the list (inDz is ignored in the plane).</summary>
        Public Sub Move(ByVal inDx As Double, ByVal inDy As Double, Optional ByVal inDz As Double = 0)
            For Each o In Me
                If TypeOf o Is cGraphicEntity Then
                    DirectCast(o, cGraphicEntity).Move(inDx, inDy)
                ElseIf TypeOf o Is cGraphicObjects Then
                    DirectCast(o, cGraphicObjects).Move(inDx, inDy)
                End If
            Next
        End Sub

        Public Sub Draw2D(ByVal inPaper As Graphics, ByVal inViewer As cGraphicViewerGDI)
            For Each o In Me
                If TypeOf o Is cGraphicEntity Then
                    DirectCast(o, cGraphicEntity).Draw2D(inPaper, inViewer)
                ElseIf TypeOf o Is cGrView2D Then
                    DirectCast(o, cGrView2D).Draw2D(inPaper, inViewer)
                End If
            Next
        End Sub

        ''' <summary>The extents of everything in the list.</summary>
        Public Function ComputeBounds() As sBounds2D
            Dim b As sBounds2D = sBounds2D.Empty()
            For Each o In Me
                If TypeOf o Is cGrEntBox Then
                    b.Update(DirectCast(o, cGrEntBox).Bounds)
                ElseIf TypeOf o Is cGrEntLine Then
                    b.Update(DirectCast(o, cGrEntLine).Bounds)
                ElseIf TypeOf o Is cGrEntDimLine Then
                    With DirectCast(o, cGrEntDimLine).DimLine
                        b.Update(.Pt1.X, .Pt1.Y) : b.Update(.Pt2.X, .Pt2.Y) : b.Update(.Pt3.X, .Pt3.Y)
                    End With
                ElseIf TypeOf o Is cGrView2D Then
                    b.Update(DirectCast(o, cGrView2D).ComputeBounds())
                End If
            Next
            Return b
        End Function
    End Class

    Partial Public Class cGrEntLine
        Public Sub New(ByVal inX1 As Double, ByVal inY1 As Double, ByVal inX2 As Double, ByVal inY2 As Double)
            Me.New(New sPoint2D(inX1, inY1), New sPoint2D(inX2, inY2))
        End Sub

        Friend Function Bounds() As sBounds2D
            Dim b As sBounds2D = sBounds2D.Empty()
            b.Update(myLin.Pt1.X, myLin.Pt1.Y)
            b.Update(myLin.Pt2.X, myLin.Pt2.Y)
            Return b
        End Function
    End Class

    ''' <summary>An entity that fills a box: centre (CenterX, CenterY), Width by Height.</summary>
    Public MustInherit Class cGrEntBox
        Inherits cGraphicEntity
        Public CenterX As Double
        Public CenterY As Double
        Public Width As Double
        Public Height As Double
        Public Filled As Boolean = True

        Public Function Bounds() As sBounds2D
            Return New sBounds2D(CenterX - Width / 2, CenterY - Height / 2, CenterX + Width / 2, CenterY + Height / 2)
        End Function

        Protected Function DeviceRect(ByVal inViewer As cGraphicViewerGDI) As RectangleF
            Return inViewer.DeviceRectFromRect2D(New cRectangle2D(CenterX - Width / 2, CenterY - Height / 2, Width, Height))
        End Function

        Public Overrides Sub Move(ByVal inDx As Double, ByVal inDy As Double)
            CenterX += inDx
            CenterY += inDy
        End Sub
    End Class

    ''' <summary>A rectangle: (width, height) about the origin, or (centre x, centre y, width, height).</summary>
    Public Class cGrEntRectangle
        Inherits cGrEntBox

        Public Sub New(ByVal inWidth As Double, ByVal inHeight As Double)
            Me.New(0, 0, inWidth, inHeight)
        End Sub

        Public Sub New(ByVal inCX As Double, ByVal inCY As Double, ByVal inWidth As Double, ByVal inHeight As Double)
            CenterX = inCX : CenterY = inCY : Width = inWidth : Height = inHeight
            Filled = False
        End Sub

        Public Overrides Sub Draw2D(ByVal inPaper As Graphics, ByVal inViewer As cGraphicViewerGDI)
            Dim r As RectangleF = DeviceRect(inViewer)
            If Filled Then
                Using aBrush As New SolidBrush(DrawProperties.FillColor)
                    inPaper.FillRectangle(aBrush, r)
                End Using
            End If
            inPaper.DrawRectangle(DrawProperties.GetPen, r.X, r.Y, r.Width, r.Height)
            MyBase.Draw2D(inPaper, inViewer)
        End Sub
    End Class

    ''' <summary>A circle of diameter inDia about (inCX, inCY), drawn in its square.</summary>
    Public Class cGrEntCircleInRect
        Inherits cGrEntBox

        Public Sub New(ByVal inCX As Double, ByVal inCY As Double, ByVal inDia As Double)
            CenterX = inCX : CenterY = inCY : Width = inDia : Height = inDia
        End Sub

        Public Overrides Sub Draw2D(ByVal inPaper As Graphics, ByVal inViewer As cGraphicViewerGDI)
            Dim r As RectangleF = DeviceRect(inViewer)
            If Filled Then
                Using aBrush As New SolidBrush(DrawProperties.LineColor)
                    inPaper.FillEllipse(aBrush, r)
                End Using
            End If
            inPaper.DrawEllipse(DrawProperties.GetPen, r)
            MyBase.Draw2D(inPaper, inViewer)
        End Sub
    End Class

    ''' <summary>A text placed at (inX, inY).</summary>
    Public Class cGrEntTextInRect
        Inherits cGrEntBox
        Public Text As String

        Public Sub New(ByVal inX As Double, ByVal inY As Double, ByVal inText As String)
            CenterX = inX : CenterY = inY : Text = inText
        End Sub

        Public Overrides Sub Draw2D(ByVal inPaper As Graphics, ByVal inViewer As cGraphicViewerGDI)
            inViewer.DrawTextAtPoint(inPaper, Text, TextProperties, New sPoint2D(CenterX, CenterY), False, DrawProperties)
            MyBase.Draw2D(inPaper, inViewer)
        End Sub
    End Class

    ''' <summary>A picture centred on the origin, Width by Height drawing units.</summary>
    Public Class cGrEntImage
        Inherits cGrEntBox
        Public Image As Image

        Public Sub New(ByVal inImage As Image, ByVal inName As String)
            Image = inImage
            Caption = inName
            If inImage IsNot Nothing Then
                Width = inImage.Width
                Height = inImage.Height
            End If
        End Sub

        Public Overrides Sub Draw2D(ByVal inPaper As Graphics, ByVal inViewer As cGraphicViewerGDI)
            If Image IsNot Nothing Then inPaper.DrawImage(Image, DeviceRect(inViewer))
            MyBase.Draw2D(inPaper, inViewer)
        End Sub
    End Class

    Partial Public Class cGrView2D
        Public Caption As String
        Public Units As String
        Public Scale As Double = 1
        Public TextHeight As Double
        Public ArrowHeight As Double
        Public Tolerance As Double
        Public IsCurrent As Boolean
        ''' <summary>Entities drawn with the view (e.g. the picture it outlines).</summary>
        Public DrawnEntities As New cGraphicObjects
        Public View2D As sView2D
        Public Bounds As sBounds2D = sBounds2D.Empty()

        Public Sub New()
        End Sub

        Public Sub New(ByVal inCaption As String, ByVal inUnits As String, ByVal inScale As Double, ByVal inTextHeight As Double, ByVal inArrowHeight As Double, ByVal inTolerance As Double)
            Caption = inCaption : Units = inUnits : Scale = inScale
            TextHeight = inTextHeight : ArrowHeight = inArrowHeight : Tolerance = inTolerance
        End Sub

        ''' <summary>The extents of the view's lines and dimension lines and of its drawn entities.</summary>
        Public Function ComputeBounds() As sBounds2D
            Dim b As sBounds2D = DrawnEntities.ComputeBounds()
            If View2D.Lines IsNot Nothing Then
                For Each l In View2D.Lines
                    b.Update(l.Pt1.X, l.Pt1.Y) : b.Update(l.Pt2.X, l.Pt2.Y)
                Next
            End If
            If View2D.DimLines IsNot Nothing Then
                For Each d In View2D.DimLines
                    b.Update(d.Pt1.X, d.Pt1.Y) : b.Update(d.Pt2.X, d.Pt2.Y) : b.Update(d.Pt3.X, d.Pt3.Y)
                Next
            End If
            Bounds = b
            Return b
        End Function

        Public Sub Draw2D(ByVal inPaper As Graphics, ByVal inViewer As cGraphicViewerGDI)
            DrawnEntities.Draw2D(inPaper, inViewer)
            If View2D.Lines IsNot Nothing Then
                For Each l In View2D.Lines
                    inPaper.DrawLine(l.DrawProperties.GetPen, inViewer.ProjectedToDevice(l.Pt1), inViewer.ProjectedToDevice(l.Pt2))
                Next
            End If
            If View2D.DimLines IsNot Nothing Then
                For Each d In View2D.DimLines
                    Dim e As New cGrEntDimLine(d)
                    e.Draw2D(inPaper, inViewer)
                Next
            End If
            If View2D.Caption IsNot Nothing AndAlso View2D.Caption.Visible AndAlso Bounds.MaxX >= Bounds.MinX Then
                inViewer.DrawTextAtPoint(inPaper, View2D.Caption.Text, New sTextProperties(Color.Black, "Arial", 8), New sPoint2D((Bounds.MinX + Bounds.MaxX) / 2, Bounds.MinY), False, New sDrawProperties(Color.Black))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' The viewer on a control: draws its graphic model there, fitted to the control, and zooms.
    ''' </summary>
    Partial Public Class cGraphicViewerGDI
        Private ReadOnly myControl As Control
        Private ReadOnly myPrevious As New Stack(Of sBounds2D)
        Private myMargins() As Double = {0.05, 0.05, 0.05, 0.05}

        Public GraphicModel As cGraphicModel
        Public DrawMode As GrViewerModes = GrViewerModes.None
        Public CustomCursors() As Cursor
        Public AllowMove As Boolean = True
        Public AllowSelect As Boolean = True
        Public ShowGrid As Boolean
        Public SnapGrid As Boolean
        Public BackColor As Color = Color.White

        Public Sub New()
        End Sub

        Public Sub New(ByVal inControl As Control)
            myControl = inControl
            AddHandler myControl.Paint, AddressOf OnPaint
            AddHandler myControl.Resize, Sub() RefreshDisplay()
        End Sub

        ''' <summary>Margins as fractions of the drawing's width (left, right) and height (top, bottom).</summary>
        Public Sub SetMargins(ByVal inLeft As Double, ByVal inRight As Double, ByVal inTop As Double, ByVal inBottom As Double)
            myMargins = {inLeft, inRight, inTop, inBottom}
        End Sub

        ''' <summary>Fits the view to the model's extents (inResetBounds), or redraws as it is.</summary>
        Public Sub ResetView(ByVal inResetBounds As Boolean)
            If inResetBounds AndAlso GraphicModel IsNot Nothing Then
                Dim b As sBounds2D = GraphicModel.GrObjects.ComputeBounds()
                If b.MaxX >= b.MinX AndAlso b.MaxY >= b.MinY Then
                    Dim w As Double = Math.Max(b.MaxX - b.MinX, 0.000001), h As Double = Math.Max(b.MaxY - b.MinY, 0.000001)
                    ProjectedBounds = New sBounds2D(b.MinX - w * myMargins(0), b.MinY - h * myMargins(3), b.MaxX + w * myMargins(1), b.MaxY + h * myMargins(2))
                    GraphicModel.ProjectedBounds = ProjectedBounds
                End If
                myPrevious.Clear()
            End If
            RefreshDisplay()
        End Sub

        Private Sub Zoom(ByVal inFactor As Double)
            myPrevious.Push(ProjectedBounds)
            Dim cx As Double = (ProjectedBounds.MinX + ProjectedBounds.MaxX) / 2, cy As Double = (ProjectedBounds.MinY + ProjectedBounds.MaxY) / 2
            Dim hw As Double = (ProjectedBounds.MaxX - ProjectedBounds.MinX) / 2 * inFactor, hh As Double = (ProjectedBounds.MaxY - ProjectedBounds.MinY) / 2 * inFactor
            ProjectedBounds = New sBounds2D(cx - hw, cy - hh, cx + hw, cy + hh)
            RefreshDisplay()
        End Sub

        ''' <summary>Shows inStep (a fraction) less of the drawing.</summary>
        Public Sub ZoomIn(ByVal inStep As Double)
            Zoom(1 - inStep)
        End Sub

        ''' <summary>Shows inStep (a fraction) more of the drawing.</summary>
        Public Sub ZoomOut(ByVal inStep As Double)
            Zoom(1 + inStep)
        End Sub

        Public Sub ZoomPrevious()
            If myPrevious.Count > 0 Then ProjectedBounds = myPrevious.Pop()
            RefreshDisplay()
        End Sub

        ''' <summary>Takes the model off the viewer.</summary>
        Public Sub ClearDisplay()
            GraphicModel = Nothing
            RefreshDisplay()
        End Sub

        Public Sub RefreshDisplay()
            If myControl Is Nothing Then Exit Sub
            DeviceWidth = Math.Max(myControl.ClientSize.Width, 1)
            DeviceHeight = Math.Max(myControl.ClientSize.Height, 1)
            myControl.Invalidate()
        End Sub

        Private Sub OnPaint(ByVal sender As Object, ByVal e As PaintEventArgs)
            DeviceWidth = Math.Max(myControl.ClientSize.Width, 1)
            DeviceHeight = Math.Max(myControl.ClientSize.Height, 1)
            e.Graphics.Clear(BackColor)
            If GraphicModel IsNot Nothing Then GraphicModel.GrObjects.Draw2D(e.Graphics, Me)
        End Sub
    End Class

End Namespace
