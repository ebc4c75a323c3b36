' Maps a cross-section outline and a grid of tendon positions from model coordinates onto a WPF
' canvas and draws them. DrawBackgroundNowBase fits the section's bounding box into the canvas
' with a 10-unit margin. It draws the outline as a polygon and the grid points as small circles,
' and keeps their canvas positions in ScaledTendonGridPoints. ScalePointListOnCanvasBase applies
' the same fit to any other list, so its output lines up with the drawing while SectionPoints and
' the canvas size stay unchanged. The nested enum and attribute label the two debond distance
' modes.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media

Namespace SAP2000UI
    Public Class TendonViewModelBase
        Inherits ViewModelBase
        ''' <summary>
        ''' Shared by all instances, so a value set through one view model is seen by every other.
        ''' </summary>
        Friend Shared DebondDistanceType As eDistanceType
        Private SectionPoints As List(Of Point) = New List(Of Point)
        Private TendonGridPoints As List(Of Point) = New List(Of Point)
        ''' <summary>
        ''' Canvas-space copies of TendonGridPoints, rebuilt in the same order on each draw.
        ''' </summary>
        Private ScaledTendonGridPoints As List(Of Point) = New List(Of Point)
        Private hValue() As Double = Nothing
        Private vValue() As Double = Nothing
        Private drawScalefactor As Double
        ''' <summary>
        ''' Model-space window shown by the canvas after the last draw, in model units.
        ''' </summary>
        Private drawLeft, drawTop, drawWidth, drawHeight As Double
        Protected SavedSectionPoints As PointCollection
        Protected Sub DrawBackgroundNowBase(ByRef backgroundCancas As Canvas)
            If backgroundCancas Is Nothing OrElse (SectionPoints Is Nothing Or TendonGridPoints Is Nothing) Then
                Exit Sub
            End If
            backgroundCancas.Children.Clear()
            backgroundCancas.Background = Brushes.White
            ' Max and Min throw on an empty list, so SectionPoints needs at least one point here.
            Dim wDistance = SectionPoints.Max(Function(p) p.X) - SectionPoints.Min(Function(p) p.X)
            Dim hDistance = SectionPoints.Max(Function(p) p.Y) - SectionPoints.Min(Function(p) p.Y)
            Dim margin = 10
            ' Model units per pixel in each direction. Example: a 400 by 200 section on a 220 by
            ' 220 canvas gives 400/200 = 2 and 200/200 = 1.
            Dim scale1 = wDistance / (backgroundCancas.ActualWidth - 2 * margin)
            Dim scale2 = hDistance / (backgroundCancas.ActualHeight - 2 * margin)
            drawScalefactor = scale1
            ' The larger ratio wins so the whole section fits both ways, giving 2 in the example.
            If scale2 > drawScalefactor Then drawScalefactor = scale2
            ' A zero factor, as when all section points coincide, would make the divisions below
            ' infinite, so it falls back to 1.
            If drawScalefactor = 0 Then drawScalefactor = 1
            Dim drawCenterX = 0.5 * (SectionPoints.Max(Function(p) p.X) + SectionPoints.Min(Function(p) p.X))
            drawLeft = drawCenterX - 0.5 * backgroundCancas.ActualWidth * drawScalefactor
            Dim drawCenterY = 0.5 * (SectionPoints.Max(Function(p) p.Y) + SectionPoints.Min(Function(p) p.Y))
            ' With the example, center x 200 gives drawLeft = 200 - 0.5*220*2 = -20, and center y
            ' 100 gives drawTop = 100 + 220 = 320.
            drawTop = drawCenterY + 0.5 * backgroundCancas.ActualHeight * drawScalefactor
            drawWidth = backgroundCancas.ActualWidth * drawScalefactor
            drawHeight = backgroundCancas.ActualHeight * drawScalefactor
            Dim poly = New System.Windows.Shapes.Polygon
            poly.Stroke = Brushes.Black
            poly.StrokeThickness = 1
            Dim r = 3
            For i = 0 To SectionPoints.Count - 1
                Dim e = New System.Windows.Shapes.Ellipse
                e.Stroke = Brushes.Black
                e.Fill = Brushes.Black
                e.Width = 2 * r
                e.Height = 2 * r
                Dim xRatio = (SectionPoints(i).X - drawLeft) / drawWidth
                ' Model y grows upward and canvas y downward, so y is measured down from drawTop.
                ' In the example x = 0 maps to (20/440)*220 = 10, the margin, and y = 200 maps to
                ' (120/440)*220 = 60.
                Dim yRatio = (drawTop - SectionPoints(i).Y) / drawHeight
                Dim x = xRatio * backgroundCancas.ActualWidth
                Dim y = yRatio * backgroundCancas.ActualHeight
                poly.Points.Add(New Point(x, y))
            Next
            backgroundCancas.Children.Add(poly)
            ScaledTendonGridPoints.Clear()
            For i = 0 To TendonGridPoints.Count - 1
                Dim e = New System.Windows.Shapes.Ellipse
                e.Stroke = Brushes.Black
                e.Width = 2 * r
                e.Height = 2 * r
                Dim xRatio = (TendonGridPoints(i).X - drawLeft) / drawWidth
                Dim yRatio = (drawTop - TendonGridPoints(i).Y) / drawHeight
                Dim x = xRatio * backgroundCancas.ActualWidth
                Dim y = yRatio * backgroundCancas.ActualHeight
                ScaledTendonGridPoints.Add(New Point(x, y))
                ' SetLeft and SetTop place the ellipse's top-left corner, so subtracting r centers
                ' it on the point.
                Canvas.SetLeft(e, x - r)
                Canvas.SetTop(e, y - r)
                backgroundCancas.Children.Add(e)
            Next
        End Sub
        Protected Function ScalePointListOnCanvasBase(pointList As List(Of Point), canvas As Canvas) As List(Of Point)
            ' A null list or canvas is handed back as is rather than mapped.
            If (pointList Is Nothing Or canvas Is Nothing) Then
                Return pointList
            End If

            Dim newList = New List(Of Point)
            Dim margin = 10
            Dim wDistance = SectionPoints.Max(Function(p) p.X) - SectionPoints.Min(Function(p) p.X)
            Dim hDistance = SectionPoints.Max(Function(p) p.Y) - SectionPoints.Min(Function(p) p.Y)
            ' These locals shadow the fields, so this call leaves the last draw's window untouched
            ' and recomputes it from the current canvas size.
            Dim drawLeft, drawTop, drawWidth, drawHeight As Double
            Dim scale1 = wDistance / (canvas.ActualWidth - 2 * margin)
            Dim scale2 = hDistance / (canvas.ActualHeight - 2 * margin)
            Dim drawScalefactor = scale1
            If scale2 > drawScalefactor Then drawScalefactor = scale2
            If drawScalefactor = 0 Then drawScalefactor = 1
            Dim drawCenterX = 0.5 * (SectionPoints.Max(Function(p) p.X) + SectionPoints.Min(Function(p) p.X))
            drawLeft = drawCenterX - 0.5 * canvas.ActualWidth * drawScalefactor
            Dim drawCenterY = 0.5 * (SectionPoints.Max(Function(p) p.Y) + SectionPoints.Min(Function(p) p.Y))
            drawTop = drawCenterY + 0.5 * canvas.ActualHeight * drawScalefactor
            drawWidth = canvas.ActualWidth * drawScalefactor
            drawHeight = canvas.ActualHeight * drawScalefactor

            For i = 0 To pointList.Count - 1
                Dim xRatio = (pointList(i).X - drawLeft) / drawWidth
                Dim yRatio = (drawTop - pointList(i).Y) / drawHeight
                Dim x = xRatio * canvas.ActualWidth
                Dim y = yRatio * canvas.ActualHeight
                newList.Add(New Point(x, y))
            Next
            Return newList
        End Function
        ''' <summary>
        ''' Values start at 1, so an unset DebondDistanceType holding 0 matches neither member.
        ''' </summary>
        Public Enum eDistanceType
            <TendonViewModelBase.cDescriptionAttribute("Relative Distance")> _
            Relative = 1

            <TendonViewModelBase.cDescriptionAttribute("Absolute Distance")> _
            Absolute = 2
        End Enum
        Public Class cDescriptionAttribute
            Inherits ZENLELIX.ZenvoTia.cDescriptionAttributeBase

            Public Sub New(ByVal Description As String)
                MyBase.New(Description)
            End Sub
            Protected Overrides ReadOnly Property MyType() As System.Type
                Get
                    ' Reports TendonViewModelBase as the owning type to the base attribute class.
                    Return GetType(TendonViewModelBase)
                End Get
            End Property
        End Class

    End Class
End Namespace
