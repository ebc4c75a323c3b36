Imports System.Drawing
Imports ZENLELIX.NAUtil.Common

Namespace Gr2D

    ''' <summary>A 2D point (X, Y) with a depth W; also a drawable 2D entity (a small cross).</summary>
    Public Structure sPoint2D
        Implements iGraphicEntity2D

        ''' <summary>
        ''' The horizontal coordinate, in the same units as the bounds, rectangles and polygons it
        ''' is tested against; Y below is the vertical one.
        ''' </summary>
        Public X As Double
        Public Y As Double
        ''' <summary>
        ''' The depth value. Only the three-argument constructor sets it; XML writing and reading
        ''' ignore it, so it is lost on a round trip.
        ''' </summary>
        Public W As Double
        Public OnArc As Boolean
        Public DrawProps As sDrawProperties
        ''' <summary>
        ''' The text behind DisplayTag; points never draw it themselves.
        ''' </summary>
        Private myTag As String
        ''' <summary>
        ''' Cleared by the Clip methods. A point made with the structure's default constructor has
        ''' this False until IsAlive is set, because only the constructors below set it True.
        ''' </summary>
        Private myAlive As Boolean

        ''' <summary>
        ''' W stays 0 here. Every other constructor ends up calling this one, so it is the single
        ''' place that marks a new point alive.
        ''' </summary>
        Public Sub New(ByVal inX As Double, ByVal inY As Double)
            X = inX
            Y = inY
            myAlive = True
        End Sub

        Public Sub New(ByVal inX As Double, ByVal inY As Double, ByVal inW As Double)
            ' Chains to the two-argument constructor first so myAlive is set, then adds the depth.
            Me.New(inX, inY)
            W = inW
        End Sub

        ''' <summary>From an attribute list X, Y (index 1 on).</summary>
        Public Sub New(ByVal inVals() As Double)
            ' Index 0 is skipped and missing entries become 0, so {a, 5, 7} gives (5, 7) and {a,
            ' 5} gives (5, 0). W is never taken from the array.
            Me.New(If(inVals.Length > 1, inVals(1), 0), If(inVals.Length > 2, inVals(2), 0))
        End Sub

        Public Function Duplicate() As sPoint2D
            ' Because sPoint2D is a structure, returning Me hands back a field-by-field copy, so
            ' changing the result leaves this point as it was.
            Return Me
        End Function

        ''' <summary>
        ''' Like every mutating method here, this changes the point in place only when it is called
        ''' on a variable or array element; called on a value returned from a property or function,
        ''' it changes only that temporary copy.
        ''' </summary>
        Public Sub Move(ByVal inDx As Double, ByVal inDy As Double) Implements iGraphicEntity2D.Move
            X += inDx
            Y += inDy
        End Sub

        ''' <summary>
        ''' Scales about the origin, not about the point's own position; a negative factor also
        ''' mirrors that axis.
        ''' </summary>
        Public Sub Scale(ByVal inDx As Double, ByVal inDy As Double) Implements iGraphicEntity2D.Scale
            X *= inDx
            Y *= inDy
        End Sub

        ''' <summary>Turns the point about the origin by inAngle degrees, clockwise (a negative angle turns it counter-clockwise).</summary>
        Public Sub Rotate(ByVal inAngle As Double) Implements iGraphicEntity2D.Rotate
            ' Degrees to radians; 90 gives cos 0 and sin 1.
            Dim a As Double = inAngle * Math.PI / 180
            Rotate(Math.Cos(a), Math.Sin(a))
        End Sub

        ''' <summary>Turns the point clockwise by the angle whose cosine and sine are inCX and inCY.</summary>
        Public Sub Rotate(ByVal inCX As Double, ByVal inCY As Double) Implements iGraphicEntity2D.Rotate
            ' X is overwritten first, so the old X and Y are saved to compute Y from the
            ' originals. Example with cos 0, sin 1: (1, 0) becomes (0, -1).
            Dim ta As Double = X, tb As Double = Y
            X = ta * inCX + tb * inCY
            Y = -ta * inCY + tb * inCX
        End Sub

        Public Sub FlipAboutAxis(ByVal inAxis As FlipAxisTypes) Implements iGraphicEntity2D.FlipAboutAxis
            ' Any axis value other than AboutX negates X, mirroring the point across the Y axis.
            If inAxis = FlipAxisTypes.AboutX Then Y = -Y Else X = -X
        End Sub

        Public Sub FlipAboutLine(ByVal inLine As cLine2D) Implements iGraphicEntity2D.FlipAboutLine
            ' Moves the line into the frame where the line runs from the origin along +X, negates
            ' Y there, and moves back. This works because the two Align methods undo each other
            ' exactly.
            AlignFromLineToOrigin(inLine)
            Y = -Y
            AlignFromOriginToLine(inLine)
        End Sub

        Public Sub AlignFromOriginToLine(ByVal inRefLine As cLine2D) Implements iGraphicEntity2D.AlignFromOriginToLine
            ' Undoes AlignFromLineToOrigin by running its steps in reverse order with the opposite
            ' angle: rotate back first, then translate by Pt1. Swapping the two calls would no
            ' longer return the point to its original place.
            Rotate(-inRefLine.AngleDeg)
            Move(inRefLine.Pt1.X, inRefLine.Pt1.Y)
        End Sub

        Public Sub AlignFromLineToOrigin(ByVal inRefLine As cLine2D) Implements iGraphicEntity2D.AlignFromLineToOrigin
            Move(-inRefLine.Pt1.X, -inRefLine.Pt1.Y)
            Rotate(inRefLine.AngleDeg)
        End Sub

        ''' <summary>
        ''' Does nothing for a point; inDx and inDy are ignored.
        ''' </summary>
        Public Sub CopyCurrentToPrevious(ByVal inDx As Double, ByVal inDy As Double) Implements iGraphicEntity2D.CopyCurrentToPrevious
        End Sub

        Public Sub Clip(ByVal inBounds As sBounds2D, ByVal inRetain As ClipReturnTypes) Implements iGraphicEntity2D.Clip
            ' Inclusive on all four sides, so a point exactly on the boundary counts as inside.
            Dim inside As Boolean = X >= inBounds.MinX AndAlso X <= inBounds.MaxX AndAlso Y >= inBounds.MinY AndAlso Y <= inBounds.MaxY
            ' Alive when the inside result matches the retain choice. Inside and retain Inside
            ' gives alive; outside and retain Inside gives dead; any other retain value keeps only
            ' outside points.
            myAlive = (inside = (inRetain = ClipReturnTypes.Inside))
        End Sub

        Public Sub Clip(ByVal inRect As cRectangle2D, ByVal inRetain As ClipReturnTypes) Implements iGraphicEntity2D.Clip
            ' Turns the rectangle into bounds from its X1, Y1 corner plus Width and Height, then
            ' reuses the bounds test.
            Clip(New sBounds2D(inRect.X1, inRect.Y1, inRect.X1 + inRect.Width, inRect.Y1 + inRect.Height), inRetain)
        End Sub

        Public Sub Clip(ByVal inPg As cPolygon2D, ByVal inRetain As ClipReturnTypes) Implements iGraphicEntity2D.Clip
            ' Uses the polygon's even-odd test, so a point exactly on an edge may land on either
            ' side.
            myAlive = (inPg.ContainsPoint(X, Y) = (inRetain = ClipReturnTypes.Inside))
        End Sub

        Public Sub UpdateBounds(ByRef inBound As sBounds2D) Implements iGraphicEntity2D.UpdateBounds
            ' ByRef so the caller's running bounds, not a copy of it, receives the update;
            ' cPolygon2D.GetBounds relies on this when it feeds each vertex in turn.
            inBound.Update(X, Y)
        End Sub

        Public Function GetBounds() As sBounds2D Implements iGraphicEntity2D.GetBounds
            ' Zero-size bounds, with minimum and maximum both at the point.
            Return New sBounds2D(X, Y, X, Y)
        End Function

        Public Sub ScaleToFitInRectangle(ByVal inRect As cRectangle2D, ByVal inKeepAspect As Boolean) Implements iGraphicEntity2D.ScaleToFitInRectangle
            ' A point has no size to scale, so it is simply moved to the rectangle's centre and
            ' inKeepAspect is ignored. For X1 0, Y1 0, Width 10, Height 4 it lands at (5, 2).
            X = inRect.X1 + inRect.Width / 2
            Y = inRect.Y1 + inRect.Height / 2
        End Sub

        Public Sub Draw2D(ByVal inPaper As Graphics, ByVal inViewer As cGraphicViewerGDI) Implements iGraphicEntity2D.Draw2D
            ' The cross is sized in device units (3 each way), so it looks the same at any zoom.
            Dim p As PointF = inViewer.ProjectedToDevice(Me)
            Dim aPen As Pen = DrawProps.GetPen
            inPaper.DrawLine(aPen, p.X - 3, p.Y, p.X + 3, p.Y)
            inPaper.DrawLine(aPen, p.X, p.Y - 3, p.X, p.Y + 3)
        End Sub

        Public Sub WriteAttributesToXML(ByRef inFile As cXMLFile, ByVal inTabs As Integer, ByVal inTag As String)
            ' Writes only X and Y as one attribute line under the given tag; cPolygon2D reuses
            ' this for its "Pt" lines.
            inFile.WriteAttributeLine(inTag, inTabs, "X", xApp.DblToStr(X), "Y", xApp.DblToStr(Y))
        End Sub

        Public Sub WriteToXML(ByRef inFile As cXMLFile, ByVal inTabs As Integer) Implements iGraphicEntity2D.WriteToXML
            WriteAttributesToXML(inFile, inTabs, "Point2D")
        End Sub

        Public Sub ReadFromXML(ByRef inFile As cXMLFile, ByVal inEndTag As String) Implements iGraphicEntity2D.ReadFromXML
            Dim v() As Double = inFile.AttributesDouble(",")
            ' In a single-line If, every colon-separated statement belongs to the Then, so both X
            ' and Y are set only when at least three values came back. Index 0 is skipped, as in
            ' the array constructor; with fewer values the point is left unchanged.
            If v.Length > 2 Then X = v(1) : Y = v(2)
        End Sub

        Public Function WriteToGraphicFile(ByVal inGRF As cGraphicFileWriter) As FunctionResponse Implements iGraphicEntity2D.WriteToGraphicFile
            Return inGRF.WritePoint2D(Me)
        End Function

        Public Function ReadFromGraphicFile(ByVal inGRF As cGraphicFileReader) As FunctionResponse Implements iGraphicEntity2D.ReadFromGraphicFile
            ' Returns NotOK without reading anything.
            Return FunctionResponse.NotOK
        End Function

        ''' <summary>True when (inX, inY) is within the selection tolerance of the point.</summary>
        Public Function SelectAtPoint(ByVal inX As Double, ByVal inY As Double) As Boolean Implements iGraphicEntity2D.SelectAtPoint
            ' The test is a square window of half-width PointMerge, not a circle. With a tolerance
            ' of 0.01, the point (1, 1) is hit by (1.008, 0.995).
            Return Math.Abs(inX - X) <= xApp.App.Tol.PointMerge AndAlso Math.Abs(inY - Y) <= xApp.App.Tol.PointMerge
        End Function

        Public Function SelectInRectangle(ByVal inRect As cRectangle2D) As Boolean Implements iGraphicEntity2D.SelectInRectangle
            ' Inclusive edges, taking X1, Y1 plus Width and Height as the rectangle's extent.
            Return X >= inRect.X1 AndAlso X <= inRect.X1 + inRect.Width AndAlso Y >= inRect.Y1 AndAlso Y <= inRect.Y1 + inRect.Height
        End Function

        Public Function EntityType() As String Implements iGraphicEntity2D.EntityType
            Return GrEntityTypes.sPoint.ToString
        End Function

        ''' <summary>
        ''' Implementing IComparable.CompareTo here compiles only because iGraphicEntity2D itself
        ''' inherits IComparable.
        ''' </summary>
        Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            ' Anything that is not an sPoint2D, including Nothing, sorts before this point.
            If Not TypeOf obj Is sPoint2D Then Return 1
            Dim o As sPoint2D = DirectCast(obj, sPoint2D)
            ' Orders by X and then by Y, using exact equality with no tolerance, so 1.0 and
            ' 1.0000001 count as different X values.
            If X <> o.X Then Return X.CompareTo(o.X)
            Return Y.CompareTo(o.Y)
        End Function

        Public Property DisplayTag As String Implements iGraphicEntity2D.DisplayTag
            Get
                Return myTag
            End Get
            Set(value As String)
                myTag = value
            End Set
        End Property

        Public Property DrawProperties As sDrawProperties Implements iGraphicEntity2D.DrawProperties
            Get
                Return DrawProps
            End Get
            Set(value As sDrawProperties)
                DrawProps = value
            End Set
        End Property

        ''' <summary>
        ''' Points carry no text or arrowheads. The getters below return Nothing (the type's default
        ''' value) and the setters discard what they are given.
        ''' </summary>
        Public Property TextProperties As sTextProperties Implements iGraphicEntity2D.TextProperties
            Get
                Return Nothing
            End Get
            Set(value As sTextProperties)
            End Set
        End Property

        Public Property ArrowStart As sArrowHead Implements iGraphicEntity2D.ArrowStart
            Get
                Return Nothing
            End Get
            Set(value As sArrowHead)
            End Set
        End Property

        Public Property ArrowEnd As sArrowHead Implements iGraphicEntity2D.ArrowEnd
            Get
                Return Nothing
            End Get
            Set(value As sArrowHead)
            End Set
        End Property

        ''' <summary>
        ''' Also False when a Clip call rejected the point. Draw2D does not read it.
        ''' </summary>
        Public Property IsAlive As Boolean Implements iGraphicEntity2D.IsAlive
            Get
                Return myAlive
            End Get
            Set(value As Boolean)
                myAlive = value
            End Set
        End Property
    End Structure

    ''' <summary>A closed 2D polygon through Points (from index 1).</summary>
    Public Class cPolygon2D
        Implements iGraphicEntity2D

        ''' <summary>
        ''' Vertices are read from index 1 to Points.Count() throughout the class; index 0 is never
        ''' used as a vertex.
        ''' </summary>
        Public Points As cPoints2D
        Public IDName As String
        Public DispTag As String
        Public DrawProps As sDrawProperties
        ''' <summary>
        ''' Unlike sPoint2D, a new polygon starts alive from any constructor, because a class runs
        ''' its field initializers.
        ''' </summary>
        Private myAlive As Boolean = True

        Public Sub New()
            Points = New cPoints2D(0)
        End Sub

        Public Sub New(ByVal inCount As Integer)
            Points = New cPoints2D(inCount)
        End Sub

        Public Sub New(ByVal ParamArray inPts() As sPoint2D)
            ' inPts(0) goes to Points(1), and so on, keeping the 1-based layout.
            Points = New cPoints2D(inPts.Length)
            For i As Integer = 0 To inPts.Length - 1
                Points.Points(i + 1) = inPts(i)
            Next
        End Sub

        Public Sub New(ByVal inRect As cRectangle2D)
            ' The corners are listed in order around the edge (X1, Y1), then (X1 + Width, Y1), and
            ' so on, so the polygon does not cross itself. Me.New must be the first statement, so
            ' the draw properties are copied after it.
            Me.New(New sPoint2D(inRect.X1, inRect.Y1), New sPoint2D(inRect.X1 + inRect.Width, inRect.Y1),
                   New sPoint2D(inRect.X1 + inRect.Width, inRect.Y1 + inRect.Height), New sPoint2D(inRect.X1, inRect.Y1 + inRect.Height))
            DrawProps = inRect.DrawProps
        End Sub

        ''' <summary>Even-odd test of (inX, inY) against the polygon's edges.</summary>
        Public Function ContainsPoint(ByVal inX As Double, ByVal inY As Double) As Boolean
            ' An empty polygon never enters the loop and contains nothing.
            Dim n As Integer = Points.Count()
            Dim inside As Boolean = False
            ' j starts at the last vertex, so the first edge tested is the closing edge from the
            ' last vertex back to the first.
            Dim j As Integer = n
            For i As Integer = 1 To n
                ' An edge counts only when it straddles the horizontal line at inY and crosses it
                ' to the right of inX. The straddle test keeps horizontal edges out, so the
                ' division never has equal Y values. For the square (0,0), (10,0), (10,10), (0,10)
                ' and the point (5, 5), only the edge at x = 10 toggles, giving inside.
                If ((Points.Points(i).Y > inY) <> (Points.Points(j).Y > inY)) AndAlso
                    inX < (Points.Points(j).X - Points.Points(i).X) * (inY - Points.Points(i).Y) / (Points.Points(j).Y - Points.Points(i).Y) + Points.Points(i).X Then
                    inside = Not inside
                End If
                j = i
            Next
            Return inside
        End Function

        Public Sub Move(ByVal inDx As Double, ByVal inDy As Double) Implements iGraphicEntity2D.Move
            ' Both this move and the angle Rotate below hand the work to cPoints2D. The other
            ' transforms loop over the vertices here.
            Points.Move(inDx, inDy)
        End Sub

        Public Sub Rotate(ByVal inAngle As Double) Implements iGraphicEntity2D.Rotate
            Points.Rotate(inAngle)
        End Sub

        Public Sub Rotate(ByVal inCX As Double, ByVal inCY As Double) Implements iGraphicEntity2D.Rotate
            For i As Integer = 1 To Points.Count()
                ' Points.Points(i) is an array element, so the structure method changes the stored
                ' vertex rather than a copy.
                Points.Points(i).Rotate(inCX, inCY)
            Next
        End Sub

        Public Sub Scale(ByVal inDx As Double, ByVal inDy As Double) Implements iGraphicEntity2D.Scale
            For i As Integer = 1 To Points.Count()
                Points.Points(i).Scale(inDx, inDy)
            Next
        End Sub

        Public Sub FlipAboutAxis(ByVal inAxis As FlipAxisTypes) Implements iGraphicEntity2D.FlipAboutAxis
            For i As Integer = 1 To Points.Count()
                Points.Points(i).FlipAboutAxis(inAxis)
            Next
        End Sub

        Public Sub FlipAboutLine(ByVal inLine As cLine2D) Implements iGraphicEntity2D.FlipAboutLine
            For i As Integer = 1 To Points.Count()
                ' Each vertex does its own move to the line's frame and back, which gives the same
                ' result as mirroring the whole polygon at once.
                Points.Points(i).FlipAboutLine(inLine)
            Next
        End Sub

        Public Sub AlignFromOriginToLine(ByVal inRefLine As cLine2D) Implements iGraphicEntity2D.AlignFromOriginToLine
            For i As Integer = 1 To Points.Count()
                Points.Points(i).AlignFromOriginToLine(inRefLine)
            Next
        End Sub

        Public Sub AlignFromLineToOrigin(ByVal inRefLine As cLine2D) Implements iGraphicEntity2D.AlignFromLineToOrigin
            For i As Integer = 1 To Points.Count()
                Points.Points(i).AlignFromLineToOrigin(inRefLine)
            Next
        End Sub

        ''' <summary>
        ''' Does nothing for a polygon.
        ''' </summary>
        Public Sub CopyCurrentToPrevious(ByVal inDx As Double, ByVal inDy As Double) Implements iGraphicEntity2D.CopyCurrentToPrevious
        End Sub

        Public Sub Clip(ByVal inBounds As sBounds2D, ByVal inRetain As ClipReturnTypes) Implements iGraphicEntity2D.Clip
            Dim b As sBounds2D = GetBounds()
            ' Counts as inside only when the whole bounding box fits within the bounds. A polygon
            ' that overlaps the edge counts as outside, so it stays alive when outside is retained
            ' and dies when inside is retained.
            Dim inside As Boolean = b.MinX >= inBounds.MinX AndAlso b.MaxX <= inBounds.MaxX AndAlso b.MinY >= inBounds.MinY AndAlso b.MaxY <= inBounds.MaxY
            myAlive = (inside = (inRetain = ClipReturnTypes.Inside))
        End Sub

        Public Sub Clip(ByVal inRect As cRectangle2D, ByVal inRetain As ClipReturnTypes) Implements iGraphicEntity2D.Clip
            Clip(New sBounds2D(inRect.X1, inRect.Y1, inRect.X1 + inRect.Width, inRect.Y1 + inRect.Height), inRetain)
        End Sub

        Public Sub Clip(ByVal inPg As cPolygon2D, ByVal inRetain As ClipReturnTypes) Implements iGraphicEntity2D.Clip
            Dim inside As Boolean = True
            ' Tests only the vertices against inPg, with no early exit. A polygon with no vertices
            ' stays inside.
            For i As Integer = 1 To Points.Count()
                If Not inPg.ContainsPoint(Points.Points(i).X, Points.Points(i).Y) Then inside = False
            Next
            myAlive = (inside = (inRetain = ClipReturnTypes.Inside))
        End Sub

        Public Sub UpdateBounds(ByRef inBound As sBounds2D) Implements iGraphicEntity2D.UpdateBounds
            For i As Integer = 1 To Points.Count()
                inBound.Update(Points.Points(i).X, Points.Points(i).Y)
            Next
        End Sub

        Public Function GetBounds() As sBounds2D Implements iGraphicEntity2D.GetBounds
            ' Starts from sBounds2D.Empty and grows by each vertex; with no vertices, Empty is
            ' returned unchanged.
            Dim b As sBounds2D = sBounds2D.Empty
            UpdateBounds(b)
            Return b
        End Function

        Public Sub ScaleToFitInRectangle(ByVal inRect As cRectangle2D, ByVal inKeepAspect As Boolean) Implements iGraphicEntity2D.ScaleToFitInRectangle
            Dim b As sBounds2D = GetBounds()
            Dim w As Double = b.MaxX - b.MinX, h As Double = b.MaxY - b.MinY
            ' A polygon that is flat in either direction, or empty, is left untouched, which also
            ' avoids dividing by zero.
            If w <= 0 OrElse h <= 0 Then Exit Sub
            Dim sx As Double = inRect.Width / w, sy As Double = inRect.Height / h
            ' Both assignments are conditional, because of the single-line If. Example: bounds x 2
            ' to 6 and y 1 to 3 fitted into a rectangle at (10, 20) of size 8 by 8 give sx 2 and
            ' sy 4, and keeping the aspect uses 2 for both.
            If inKeepAspect Then sx = Math.Min(sx, sy) : sy = sx
            ' Moving to the origin before scaling keeps the scale from also moving the position.
            ' In the example the polygon goes to x 0 to 4, then x 0 to 8, then x 10 to 18 and y 20
            ' to 24.
            Move(-b.MinX, -b.MinY)
            Scale(sx, sy)
            Move(inRect.X1, inRect.Y1)
        End Sub

        Public Sub Draw2D(ByVal inPaper As Graphics, ByVal inViewer As cGraphicViewerGDI) Implements iGraphicEntity2D.Draw2D
            ' Polygons with fewer than two vertices are not drawn.
            If Points.Count() < 2 Then Exit Sub
            Dim pts(Points.Count() - 1) As PointF
            For i As Integer = 1 To Points.Count()
                pts(i - 1) = inViewer.ProjectedToDevice(Points.Points(i))
            Next
            ' Filling before outlining keeps the outline on top of the fill.
            If DrawProps.Filled Then inPaper.FillPolygon(DrawProps.GetBrush, pts)
            If DrawProps.Outlined Then inPaper.DrawPolygon(DrawProps.GetPen, pts)
        End Sub

        Public Sub WriteToXML(ByRef inFile As cXMLFile, ByVal inTabs As Integer) Implements iGraphicEntity2D.WriteToXML
            ' Only the vertices are written; IDName, DispTag and DrawProps are not saved.
            inFile.WriteNodeStart("Polygon2D", inTabs)
            For i As Integer = 1 To Points.Count()
                Points.Points(i).WriteAttributesToXML(inFile, inTabs + 1, "Pt")
            Next
            inFile.WriteNodeEnd("Polygon2D", inTabs)
        End Sub

        Public Sub ReadFromXML(ByRef inFile As cXMLFile, ByVal inEndTag As String) Implements iGraphicEntity2D.ReadFromXML
            ' Any existing vertices are thrown away before reading.
            Points = New cPoints2D(0)
            Do While Not inFile.EOF
                inFile.ReadNextLine()
                Select Case inFile.TagText
                    Case "Pt"
                        ReDim Preserve Points.Points(Points.Points.GetUpperBound(0) + 1)
                        ' The values go through the sPoint2D array constructor, which takes X and
                        ' Y from indexes 1 and 2.
                        Points.Points(Points.Points.GetUpperBound(0)) = New sPoint2D(inFile.AttributesDouble(","))
                    ' Reading stops at the caller's end tag or at "/Polygon2D"; any other tag is
                    ' skipped. At end of file, the vertices read so far are kept.
                    Case inEndTag, "/Polygon2D"
                        Exit Do
                End Select
            Loop
        End Sub

        Public Function WriteToGraphicFile(ByVal inGRF As cGraphicFileWriter) As FunctionResponse Implements iGraphicEntity2D.WriteToGraphicFile
            Return inGRF.WritePolygon2D(Me)
        End Function

        Public Function ReadFromGraphicFile(ByVal inGRF As cGraphicFileReader) As FunctionResponse Implements iGraphicEntity2D.ReadFromGraphicFile
            Return FunctionResponse.NotOK
        End Function

        Public Function SelectAtPoint(ByVal inX As Double, ByVal inY As Double) As Boolean Implements iGraphicEntity2D.SelectAtPoint
            ' Hits only inside the polygon, not near its edges.
            Return ContainsPoint(inX, inY)
        End Function

        Public Function SelectInRectangle(ByVal inRect As cRectangle2D) As Boolean Implements iGraphicEntity2D.SelectInRectangle
            For i As Integer = 1 To Points.Count()
                If Not Points.Points(i).SelectInRectangle(inRect) Then Return False
            Next
            ' Reached only when every vertex is inside the rectangle; the count check makes an
            ' empty polygon unselectable.
            Return Points.Count() > 0
        End Function

        Public Function EntityType() As String Implements iGraphicEntity2D.EntityType
            Return GrEntityTypes.sPolygon2D.ToString
        End Function

        Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            Dim o As cPolygon2D = TryCast(obj, cPolygon2D)
            If o Is Nothing Then Return 1
            ' Compares by vertex count alone, so two different polygons with the same count
            ' compare equal.
            Return Points.Count().CompareTo(o.Points.Count())
        End Function

        Public Property DisplayTag As String Implements iGraphicEntity2D.DisplayTag
            Get
                Return DispTag
            End Get
            Set(value As String)
                DispTag = value
            End Set
        End Property

        Public Property DrawProperties As sDrawProperties Implements iGraphicEntity2D.DrawProperties
            Get
                Return DrawProps
            End Get
            Set(value As sDrawProperties)
                DrawProps = value
            End Set
        End Property

        ''' <summary>
        ''' These three are stored but not used by this class's drawing.
        ''' </summary>
        Public Property TextProperties As sTextProperties Implements iGraphicEntity2D.TextProperties
        Public Property ArrowStart As sArrowHead Implements iGraphicEntity2D.ArrowStart
        Public Property ArrowEnd As sArrowHead Implements iGraphicEntity2D.ArrowEnd

        Public Property IsAlive As Boolean Implements iGraphicEntity2D.IsAlive
            Get
                Return myAlive
            End Get
            Set(value As Boolean)
                myAlive = value
            End Set
        End Property
    End Class
End Namespace
