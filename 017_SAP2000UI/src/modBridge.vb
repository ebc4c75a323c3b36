' Builds frozen WPF drawings of a bridge layout line: a plan view of x against y and a profile
' view of station against z. Both functions copy the layout points, subtract the coordinate system
' origin and multiply by the transpose of its T matrix using the local MatTrans and MatMul
' helpers. They then size a scale factor from the data extent and the image size. Marked points
' become circles and consecutive points are joined by one open path, all held in a GeometryGroup
' wrapped in a DrawingImage. Arrays are 1-based throughout, and index 0 is left unused.
Imports System.Windows
Imports System.Windows.Media
Imports CSIMDIForm.SAP2000Form

Namespace SAP2000UI
Module modBridge    

    Public Function GetLayoutLineHorizontalImage(layout As S_BridgeLayout,
                                                 imgWidth As Double,
                                                 imgHeight As Double,
                                                 Optional ByRef HighlightSegment As Boolean = False,
                                                 Optional ByRef StartStation As Double = 0,
                                                 Optional ByRef EndStation As Double = 0) As DrawingImage

        Dim imagePath As PathGeometry
        Dim imageFigures As PathFigureCollection
        Dim imageFigure As PathFigure
        Dim backgroundImageDrawing As GeometryDrawing
        Dim imageGeometryGroup As GeometryGroup
        Dim a As S_BridgeLayoutPoint()
        Dim tr(,), t(,), tj(,) As Double
        Dim xmax, ymin, ymax, xmin, dx, dy, sY As Double
        Dim sX As Double
        Dim factor As Double
        Dim x, y As Double
        Dim PointSize As Double
        Dim disp As Double
        Dim minDiff As Double = 0.000001

        PointSize = 1

        imageGeometryGroup = New GeometryGroup

        ' With no points, the function jumps past all drawing and returns Nothing, because the
        ' DrawingImage variable is never assigned.
        If layout.NumberBridgeLayoutPoints = 0 Then GoTo AllDone

        ' Sized so that points are stored at indices 1 through NumberBridgeLayoutPoints, matching
        ' the layout's 1-based numbering.
        ReDim a(layout.NumberBridgeLayoutPoints)

        ' Two column vectors and a 3 by 3 matrix, all used from index 1.
        ReDim tr(3, 1)
        ReDim t(3, 1)
        ReDim tj(3, 3)

        With SAPData.CoordSystem(layout.csys)
            '  transpose
            MatTrans(tj, .T, 3, 3)

            ' create a new bridge layout node point by transforming back to global
            ' and translating to global
            For i = 1 To layout.NumberBridgeLayoutPoints
                With layout.BridgeLayoutPoint(i)

                    ' The copy supplies the station and ShowThisPoint values read later; only x, y
                    ' and z are overwritten.
                    a(i) = .Clone

                    ' The origin of the layout's coordinate system is removed before rotating, so
                    ' t = transpose(T) times (point minus origin).
                    tr(1, 1) = .x - SAPData.CoordSystem(layout.csys).Ux
                    tr(2, 1) = .y - SAPData.CoordSystem(layout.csys).Uy
                    tr(3, 1) = .z - SAPData.CoordSystem(layout.csys).UZ

                    MatMul(tj, tr, t, 3, 1, 3)

                    a(i).x = t(1, 1)
                    a(i).y = t(2, 1)
                    a(i).z = t(3, 1)

                End With
            Next
        End With

        ' get the max/min points for the bridge layout line
        xmax = -1.0E+30 : ymax = -1.0E+30 : xmin = 1.0E+30 : ymin = 1.0E+30

        For i = 1 To layout.NumberBridgeLayoutPoints
            With a(i)
                If .x > xmax Then xmax = .x
                If .y > ymax Then ymax = .y
                If .x < xmin Then xmin = .x
                If .y < ymin Then ymin = .y
            End With
        Next

        dx = xmax - xmin : dy = ymax - ymin

        ' A zero width falls back to 1; -2.0E+30 is the difference left when the sentinel extremes
        ' are never updated.
        If dx = 0 Then dx = 1
        If dx = -2.0E+30 Then dx = 1

        ' For a flat line, sY is 1 rather than zero. Example: dx = 200 and dy = 50 on a 400 by 100
        ' image give sX = 0.5, sY = 0.5 and factor 0.5; the smaller ratio wins.
        If dy = 0 Then
            sY = 1
        Else
            sY = dy / imgHeight
        End If

        sX = dx / imgWidth

        factor = Math.Min(sY, sX)

        imagePath = New PathGeometry

        imageFigures = New PathFigureCollection

        imageFigure = New PathFigure

        ' Y is negated because the WPF y axis points down, so larger y values draw higher.
        imageFigure.StartPoint = New Point(a(1).x * factor,
                                               -a(1).y * factor)

        For i = 1 To layout.NumberBridgeLayoutPoints
            ' Only points whose ShowThisPoint is 1 or 3 get a marker; the path below still passes
            ' through every point.
            If a(i).ShowThisPoint = 1 Or a(i).ShowThisPoint = 3 Then
                If HighlightSegment Then
                    disp = Math.Abs(a(i).station - EndStation)
                End If
                x = a(i).x * factor
                y = -a(i).y * factor
                ' The circle radius, and later the pen thickness, are multiplied by the same
                ' factor as the coordinates, so they keep their size relative to the line.
                imageGeometryGroup.Children.Add(New EllipseGeometry(New Point(x, y), PointSize * 10 * factor, PointSize * 10 * factor))
            End If
            ' Each point after the first adds a straight segment from the previous one, giving one
            ' continuous open polyline in index order.
            If i > 1 Then
                If HighlightSegment AndAlso a(i - 1).station > StartStation - minDiff Then
                    Dim EndStation1 As Double
                    EndStation1 = a(i).station
                    Dim a0 As Double
                    a0 = EndStation + minDiff
                End If
                Dim x1 As Double
                Dim y1 As Double
                x1 = a(i - 1).x
                y1 = a(i - 1).y
                x = a(i).x * factor
                y = -a(i).y * factor
                imageFigure.Segments.Add(New LineSegment(New Point(x, y), True))
            End If
        Next

        ' The path is left open and unfilled, so the gradient brush fills only the point circles.
        imageFigure.IsClosed = False
        imageFigure.IsFilled = False
        imageFigures.Add(imageFigure)

        imagePath.Figures = imageFigures

        imageGeometryGroup.Children.Add(imagePath)

        backgroundImageDrawing = New GeometryDrawing With {
            .Geometry = imageGeometryGroup,
            .Brush = New LinearGradientBrush(Colors.LightBlue, Colors.LightSteelBlue, 45.0),
            .Pen = New Pen(Brushes.Black, 3.0 * factor)
        }

        Dim DrawingImage = New DrawingImage(backgroundImageDrawing)
        ' Freezing makes the image unmodifiable, which lets WPF share it across threads and skip
        ' change tracking.
        DrawingImage.Freeze()
AllDone:
        Return DrawingImage

    End Function

    ''' <summary>
    ''' Same pipeline as GetLayoutLineHorizontalImage, but it plots station horizontally and z
    ''' vertically, and it marks points whose ShowThisPoint is 2 or 3.
    ''' </summary>
    Public Function GetLayoutLineVerticalImage(layout As S_BridgeLayout,
                                               imgWidth As Double,
                                               imgHeight As Double,
                                               Optional ByRef HighlightSegment As Boolean = False,
                                               Optional ByRef StartStation As Double = 0,
                                               Optional ByRef EndStation As Double = 0) As DrawingImage

        Dim imagePath As PathGeometry
        Dim imageFigures As PathFigureCollection
        Dim imageFigure As PathFigure
        Dim backgroundImageDrawing As GeometryDrawing
        Dim imageGeometryGroup As GeometryGroup
        Dim a As S_BridgeLayoutPoint()
        Dim tr(,), t(,), tj(,) As Double
        Dim xmax, ymin, ymax As Double
        Dim xmin As Double
        Dim dx, dy, sY As Double
        Dim sX As Double
        Dim factor As Double
        Dim x, y As Double
        Dim PointSize As Double
        Dim disp As Double
        Dim minDiff As Double = 0.000001

        PointSize = 1

        imageGeometryGroup = New GeometryGroup

        If layout.NumberBridgeLayoutPoints = 0 Then GoTo AllDone

        ReDim a(layout.NumberBridgeLayoutPoints)

        ReDim tr(3, 1)
        ReDim t(3, 1)
        ReDim tj(3, 3)

        With SAPData.CoordSystem(layout.csys)
            MatTrans(tj, .T, 3, 3)

            For i = 1 To layout.NumberBridgeLayoutPoints
                With layout.BridgeLayoutPoint(i)

                    a(i) = .Clone

                    tr(1, 1) = .x - SAPData.CoordSystem(layout.csys).Ux
                    tr(2, 1) = .y - SAPData.CoordSystem(layout.csys).Uy
                    tr(3, 1) = .z - SAPData.CoordSystem(layout.csys).UZ

                    MatMul(tj, tr, t, 3, 1, 3)

                    a(i).x = t(1, 1)
                    a(i).y = t(2, 1)
                    a(i).z = t(3, 1)

                End With
            Next
        End With

        ' get the max/min xyz points for the bridge layout line
        xmax = a(layout.NumberBridgeLayoutPoints).station                     '   max x is the last bridge object point station since bridge object points are sorted in station order
        ' xmin comes from the first point's station; ymax and ymin start at sentinels that the z
        ' scan below replaces.
        ymax = -1.0E+30 : xmin = a(1).station : ymin = 1.0E+30

        For i = 1 To layout.NumberBridgeLayoutPoints                          '   max/min z values can be at any of the bridge object points
            With a(i)
                If .z > ymax Then ymax = .z
                If .z < ymin Then ymin = .z
            End With
        Next

        ' Example: stations from 0 to 300 and z from 10 to 25 on a 600 by 150 image give sX = 0.5,
        ' sY = 0.1 and factor 0.1.
        dx = xmax - xmin : dy = ymax - ymin

        If dx = 0 Then dx = 1
        If dx = -2.0E+30 Then dx = 1

        If dy = 0 Then
            sY = 1
        Else
            sY = dy / imgHeight
        End If

        sX = dx / imgWidth

        factor = Math.Min(sY, sX)

        imagePath = New PathGeometry

        imageFigures = New PathFigureCollection

        imageFigure = New PathFigure

        ' The profile starts at the first point's station and negated elevation, matching how the
        ' segments below are placed.
        imageFigure.StartPoint = New Point(a(1).station * factor,
                                               -a(1).z * factor)

        For i = 1 To layout.NumberBridgeLayoutPoints
            If a(i).ShowThisPoint = 2 OrElse a(i).ShowThisPoint = 3 Then
                If HighlightSegment Then
                    disp = Math.Abs(a(i).station - EndStation)
                End If
                x = a(i).station * factor
                y = -a(i).z * factor
                imageGeometryGroup.Children.Add(New EllipseGeometry(New Point(x, y), PointSize * 10 * factor, PointSize * 10 * factor))
            End If
            If i > 1 Then
                If HighlightSegment AndAlso a(i - 1).station > StartStation - minDiff Then
                    Dim EndStation1 As Double
                    EndStation1 = a(i).station
                    Dim a0 As Double
                    a0 = EndStation + minDiff
                End If
                Dim x1 = a(i - 1).station
                Dim y1 = a(i - 1).z
                x = a(i).station * factor
                y = -a(i).z * factor
                imageFigure.Segments.Add(New LineSegment(New Point(x, y), True))
            End If
        Next

        imageFigure.IsClosed = False
        imageFigure.IsFilled = False
        imageFigures.Add(imageFigure)

        imagePath.Figures = imageFigures

        imageGeometryGroup.Children.Add(imagePath)

        backgroundImageDrawing = New GeometryDrawing With {
            .Geometry = imageGeometryGroup,
            .Brush = New LinearGradientBrush(Colors.LightBlue, Colors.LightSteelBlue, 45.0),
            .Pen = New Pen(Brushes.Black, 3.0 * factor)
        }

        Dim DrawingImage = New DrawingImage(backgroundImageDrawing)
        DrawingImage.Freeze()
AllDone:
        Return DrawingImage

    End Function
    ''' <summary>
    ''' Writes the transpose of B into a using 1-based indices, a(i, j) = B(j, i), over rows by
    ''' columns; B must be at least columns by rows.
    ''' </summary>
    Private Sub MatTrans(ByRef a As Double(,), ByRef B As Double(,), ByRef rows As Integer, ByRef columns As Integer)

        Dim irow As Integer
        Dim icolumn As Integer

        For irow = 1 To rows
            For icolumn = 1 To columns
                a(irow, icolumn) = B(icolumn, irow)
            Next
        Next

    End Sub
    ''' <summary>
    ''' Multiplies the rows by n matrix a by the n by columns matrix B into c, using 1-based
    ''' indices. The bridge functions call it with 3, 1, 3 to turn a 3 by 3 matrix and a 3 by 1
    ''' vector into a 3 by 1 vector.
    ''' </summary>
    Private Sub MatMul(ByRef a As Double(,),
                       ByRef B As Double(,),
                       ByRef c As Double(,),
                       ByRef rows As Integer,
                       ByRef columns As Integer,
                       ByRef n As Integer)

        Dim irow, j, k As Integer
        Dim d As Double

        For irow = 1 To rows
            For j = 1 To columns
                ' The accumulator is reset for each output cell before the n products are summed.
                d = 0.0
                For k = 1 To n
                    d = d + a(irow, k) * B(k, j)
                Next
                c(irow, j) = d
            Next
        Next

    End Sub
End Module
End Namespace
