Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports ZENLELIX.NAUtil.Common

' The part's own 2D drawing types that the files of ZENLELIX.NAUtil use and that stand nowhere else.
Namespace Gr2D

    Public Enum ClipReturnTypes
        Inside
        Outside
    End Enum

    Public Enum FlipAxisTypes
        AboutX
        AboutY
    End Enum

    ''' <summary>A 2D extent; an empty one has Min above Max until Update widens it.</summary>
    Public Structure sBounds2D
        Public MinX As Double
        Public MinY As Double
        Public MaxX As Double
        Public MaxY As Double

        Public Sub New(ByVal inMinX As Double, ByVal inMinY As Double, ByVal inMaxX As Double, ByVal inMaxY As Double)
            MinX = inMinX : MinY = inMinY : MaxX = inMaxX : MaxY = inMaxY
        End Sub

        Public Shared Function Empty() As sBounds2D
            ' Min starts at Double.MaxValue and Max at -Double.MaxValue, so the first Update sets
            ' both ends to that point. For example, Empty followed by Update(3, 4) gives MinX =
            ' MaxX = 3 and MinY = MaxY = 4. An Empty that is never updated has a negative width
            ' and height, and cGraphicViewerGDI.ScaleFactor treats that case as scale 1.
            Return New sBounds2D(Double.MaxValue, Double.MaxValue, -Double.MaxValue, -Double.MaxValue)
        End Function

        ''' <summary>
        ''' The four tests are separate Ifs rather than ElseIf, because the first point after Empty
        ''' must move both Min and Max on each axis. A NaN coordinate fails every comparison and
        ''' leaves the bounds unchanged.
        ''' </summary>
        Public Sub Update(ByVal inX As Double, ByVal inY As Double)
            If inX < MinX Then MinX = inX
            If inY < MinY Then MinY = inY
            If inX > MaxX Then MaxX = inX
            If inY > MaxY Then MaxY = inY
        End Sub

        ''' <summary>
        ''' Merges another extent by feeding in its two corners. An untouched Empty inB is not
        ''' ignored: its corners push MaxX and MaxY to Double.MaxValue and MinX and MinY to
        ''' -Double.MaxValue.
        ''' </summary>
        Public Sub Update(ByVal inB As sBounds2D)
            Update(inB.MinX, inB.MinY)
            Update(inB.MaxX, inB.MaxY)
        End Sub
    End Structure

    Public Structure sBounds1D
        Public Min As Double
        Public Max As Double
    End Structure

    ''' <summary>How a 2D entity is drawn: line colour, width and style, fill, and its layer.</summary>
    Public Structure sDrawProperties
        Public LineColor As Color
        Public LineWidth As Double
        Public LineStyle As DashStyle
        Public FillColor As Color
        Public Filled As Boolean
        Public Outlined As Boolean
        Public Layer As String

        ''' <summary>
        ''' Fill colour copies the line colour and the pen is 1 wide. Filled stays False, LineStyle
        ''' stays at its zero value (Solid) and Layer stays Nothing.
        ''' </summary>
        Public Sub New(ByVal inLineColor As Color)
            LineColor = inLineColor
            LineWidth = 1
            FillColor = inLineColor
            Outlined = True
        End Sub

        Public Sub New(ByVal inLineColor As Color, ByVal inLineWidth As Double)
            ' Same defaults as the five-argument form with the fill colour equal to the line
            ' colour, not filled and outlined.
            Me.New(inLineColor, inLineWidth, inLineColor, False, True)
        End Sub

        Public Sub New(ByVal inLineColor As Color, ByVal inLineWidth As Double, ByVal inFillColor As Color, ByVal inFilled As Boolean, ByVal inOutlined As Boolean)
            LineColor = inLineColor
            LineWidth = inLineWidth
            FillColor = inFillColor
            Filled = inFilled
            Outlined = inOutlined
        End Sub

        ''' <summary>From an attribute list (index 1 on): line colour ARGB, width, fill ARGB, filled, outlined, layer, style.</summary>
        Public Sub New(ByVal inAttrs() As String)
            ' Starts from the black defaults and then overrides only the positions the array
            ' reaches. A short list keeps the defaults for the later fields, and index 0 is never
            ' read.
            Me.New(Color.Black)
            If inAttrs Is Nothing Then Exit Sub
            Dim ub As Integer = inAttrs.GetUpperBound(0)
            ' Colours arrive as the signed ARGB integers that ToArgb writes, so opaque black reads
            ' back from "-16777216".
            If ub >= 1 Then LineColor = Color.FromArgb(CInt(inAttrs(1)))
            ' The invariant culture makes '.' the decimal separator whatever the current culture
            ' is. Text that is not a number throws here. CInt and CBool on the other fields throw
            ' likewise.
            If ub >= 2 Then LineWidth = Double.Parse(inAttrs(2), Globalization.CultureInfo.InvariantCulture)
            If ub >= 3 Then FillColor = Color.FromArgb(CInt(inAttrs(3)))
            If ub >= 4 Then Filled = CBool(inAttrs(4))
            If ub >= 5 Then Outlined = CBool(inAttrs(5))
            If ub >= 6 Then Layer = inAttrs(6)
            If ub >= 7 Then LineStyle = CType(CInt(inAttrs(7)), DashStyle)
        End Sub

        ''' <summary>Writes the properties as the attribute list that New(String()) reads back.</summary>
        Public Sub WriteToXML(ByRef inFile As cXMLFile, ByVal inTabs As Integer)
            ' The attribute order matches the indices 1 to 7 read by New(String()). A new field
            ' therefore has to be appended in both places at the same position.
            inFile.WriteAttributeLine("DrawProperties", inTabs, "LineColor", LineColor.ToArgb.ToString, "LineWidth", xApp.DblToStr(LineWidth),
                                      "FillColor", FillColor.ToArgb.ToString, "Filled", Filled.ToString, "Outlined", Outlined.ToString,
                                      "Layer", Layer, "LineStyle", CInt(LineStyle).ToString)
        End Sub

        Public Function GetPen() As Pen
            ' A negative LineWidth is clamped to 0. Each call builds a new Pen, and the caller
            ' owns it and must dispose it. GetBrush works the same way.
            Dim aPen As New Pen(LineColor, CSng(Math.Max(LineWidth, 0)))
            aPen.DashStyle = LineStyle
            Return aPen
        End Function

        Public Function GetBrush() As Brush
            Return New SolidBrush(FillColor)
        End Function
    End Structure

    ''' <summary>How text is drawn: colour, font, size in points, angle, alignment and style.</summary>
    Public Structure sTextProperties
        Public Color As Color
        ''' <summary>
        ''' Used only by GetPen. A default structure leaves this field as Color.Empty, and GetPen
        ''' then falls back to the text Color.
        ''' </summary>
        Public LineColor As Color
        Public FontName As String
        Public Size As Double
        Public Angle As Double
        Public VAlign As VerAlignTypes
        Public HAlign As HorAlignTypes
        Public Bold As Boolean
        Public Italic As Boolean
        Public Underline As Boolean
        Public AllCaps As Boolean
        Public HasLineBelow As Boolean
        Public FirstTab As Double
        Public TabWidths() As Double
        ''' <summary>
        ''' Element name for WriteToXML; an empty value writes "TextProps".
        ''' </summary>
        Public XMLTag As String

        ''' <summary>
        ''' LineColor copies the text colour. Angle is 0, the alignments take the first member of
        ''' each enum, and the style flags are False.
        ''' </summary>
        Public Sub New(ByVal inColor As Color, ByVal inFontName As String, ByVal inSize As Double)
            Color = inColor
            LineColor = inColor
            FontName = inFontName
            Size = inSize
        End Sub

        Public Sub New(ByVal inColor As Color, ByVal inFontName As String, ByVal inSize As Double, ByVal inAngle As Double,
                       ByVal inVAlign As VerAlignTypes, ByVal inHAlign As HorAlignTypes, ByVal inBold As Boolean,
                       ByVal inItalic As Boolean, ByVal inFirstTab As Double)
            Me.New(inColor, inFontName, inSize)
            Angle = inAngle
            VAlign = inVAlign
            HAlign = inHAlign
            Bold = inBold
            Italic = inItalic
            FirstTab = inFirstTab
        End Sub

        Private Function FontStyleNow() As FontStyle
            Dim fs As FontStyle = FontStyle.Regular
            If Bold Then fs = fs Or FontStyle.Bold
            If Italic Then fs = fs Or FontStyle.Italic
            If Underline Then fs = fs Or FontStyle.Underline
            Return fs
        End Function

        Public Function GetFont() As Font
            Return GetFont(1.0)
        End Function

        ''' <summary>The font at Size times inFactor points (8 points when no size is set).</summary>
        Public Function GetFont(ByVal inFactor As Double) As Font
            ' A Size of zero or below falls back to 8 points before the factor is applied. For
            ' example, Size 0 with factor 1.5 gives 12 points. A result of zero or below becomes
            ' 1, because Font rejects sizes that are not positive. The size is in points, the Font
            ' constructor's default unit.
            Dim aSize As Double = If(Size > 0, Size, 8) * inFactor
            If aSize <= 0 Then aSize = 1
            ' Arial is used whenever FontName is Nothing or empty.
            Dim aName As String = If(String.IsNullOrEmpty(FontName), "Arial", FontName)
            Return New Font(aName, CSng(aSize), FontStyleNow())
        End Function

        Public Function GetBrush() As Brush
            Return New SolidBrush(Color)
        End Function

        Public Function GetPen() As Pen
            Return New Pen(If(LineColor.IsEmpty, Color, LineColor))
        End Function

        ''' <summary>Estimated bounds of inText placed at inPt: one text height a character wide, turned by inAngle degrees.</summary>
        Public Function GetTextBounds(ByVal inPt As sPoint2D, ByVal inText As String, ByVal inAngle As Double) As sBounds2D
            ' The height is the point size divided by 72 points per inch, and each character is
            ' taken as that same height wide. Nothing or empty text counts as one character. For
            ' example, Size 12 with "AB" gives h = 1/6 and w = 1/3.
            Dim h As Double = If(Size > 0, Size, 8) / 72.0
            Dim w As Double = h * Math.Max(If(inText, "").Length, 1)
            ' Uses the Y-up overload. With HAlign and VAlign both Mid and inPt at (0,0), the start
            ' point is (-1/6, -1/12) for the example above.
            Dim st As sPoint2D = GetTextStartPoint(inPt, w, h)
            Dim b As sBounds2D = sBounds2D.Empty
            Dim a As Double = inAngle * Math.PI / 180
            ' Each corner is taken as an offset from inPt and turned about inPt by the standard
            ' rotation, counterclockwise for a positive angle with Y up. At angle 0 the example
            ' spans X -1/6..1/6 and Y -1/12..1/12.
            For Each c As Double() In {New Double() {0, 0}, New Double() {w, 0}, New Double() {w, h}, New Double() {0, h}}
                Dim dx As Double = st.X - inPt.X + c(0), dy As Double = st.Y - inPt.Y + c(1)
                b.Update(inPt.X + dx * Math.Cos(a) - dy * Math.Sin(a), inPt.Y + dx * Math.Sin(a) + dy * Math.Cos(a))
            Next
            Return b
        End Function

        ''' <summary>The top-left device point of a text block of inSize whose alignment point is inPt (device Y runs down).</summary>
        Public Function GetTextStartPoint(ByVal inPt As PointF, ByVal inSize As SizeF) As PointF
            ' Device Y runs down, so Bot and OutTop subtract the height to put the block above the
            ' point. OutLeft is handled like Right, so the block ends at the point. Any other
            ' alignment leaves the point as the top-left corner. For example, a 40 by 10 block at
            ' (100, 50) with Right and Bot starts at (60, 40).
            Dim x As Single = inPt.X, y As Single = inPt.Y
            Select Case HAlign
                Case HorAlignTypes.Mid : x -= inSize.Width / 2
                Case HorAlignTypes.Right, HorAlignTypes.OutLeft : x -= inSize.Width
            End Select
            Select Case VAlign
                Case VerAlignTypes.Mid : y -= inSize.Height / 2
                Case VerAlignTypes.Bot, VerAlignTypes.OutTop : y -= inSize.Height
            End Select
            Return New PointF(x, y)
        End Function

        ''' <summary>The lower-left corner of a text block of inW by inH whose alignment point is inPt.</summary>
        Public Function GetTextStartPoint(ByVal inPt As sPoint2D, ByVal inW As Double, ByVal inH As Double) As sPoint2D
            ' Mirror of the PointF overload for Y-up coordinates. Here Top and OutBot subtract the
            ' height so the block hangs below the point. The two overloads must change together
            ' when alignment members are added.
            Dim x As Double = inPt.X, y As Double = inPt.Y
            Select Case HAlign
                Case HorAlignTypes.Mid : x -= inW / 2
                Case HorAlignTypes.Right, HorAlignTypes.OutLeft : x -= inW
            End Select
            Select Case VAlign
                Case VerAlignTypes.Mid : y -= inH / 2
                Case VerAlignTypes.Top, VerAlignTypes.OutBot : y -= inH
            End Select
            Return New sPoint2D(x, y)
        End Function

        Public Sub WriteToXML(ByRef inFile As cXMLFile, ByVal inTabs As Integer)
            Dim aTag As String = If(String.IsNullOrEmpty(XMLTag), "TextProps", XMLTag)
            ' LineColor, AllCaps, HasLineBelow, FirstTab and TabWidths are not written. After
            ' FromAttrPairList reads the line back, LineColor equals Color and the others keep
            ' their current values. The enums are written by name for Enum.Parse.
            inFile.WriteAttributeLine(aTag, inTabs, "Color", Color.ToArgb.ToString, "FontName", FontName,
                                      "Size", xApp.DblToStr(Size), "Angle", xApp.DblToStr(Angle),
                                      "VAlign", VAlign.ToString, "HAlign", HAlign.ToString,
                                      "Bold", Bold.ToString, "Italic", Italic.ToString, "Underline", Underline.ToString)
        End Sub

        ''' <summary>Reads the "Name=value" pairs written by WriteToXML.</summary>
        Public Sub FromAttrPairList(ByVal inPairs() As String)
            ' The ARGB integer travels through the Double lookup and back through CInt; any Int32
            ' value fits exactly in a Double. Opaque black is passed as the fallback.
            Color = Color.FromArgb(CInt(cXMLFile.FindDblAttrFromPairList(inPairs, "Color", Color.Black.ToArgb)))
            LineColor = Color
            FontName = cXMLFile.FindStrAttrFromPairList(inPairs, "FontName", "Arial")
            Size = cXMLFile.FindDblAttrFromPairList(inPairs, "Size", 8)
            Angle = cXMLFile.FindDblAttrFromPairList(inPairs, "Angle", 0)
            ' Enum.Parse is case-sensitive and throws ArgumentException for a name that is not a
            ' member. The "None" fallback parses only if both alignment enums define that name.
            VAlign = CType([Enum].Parse(GetType(VerAlignTypes), cXMLFile.FindStrAttrFromPairList(inPairs, "VAlign", "None")), VerAlignTypes)
            HAlign = CType([Enum].Parse(GetType(HorAlignTypes), cXMLFile.FindStrAttrFromPairList(inPairs, "HAlign", "None")), HorAlignTypes)
            ' CBool accepts "True" and "False" in any case. Other text throws
            ' InvalidCastException.
            Bold = CBool(cXMLFile.FindStrAttrFromPairList(inPairs, "Bold", "False"))
            Italic = CBool(cXMLFile.FindStrAttrFromPairList(inPairs, "Italic", "False"))
            Underline = CBool(cXMLFile.FindStrAttrFromPairList(inPairs, "Underline", "False"))
        End Sub
    End Structure

    ''' <summary>An arrow head at a line end: its type and its size as multiples of the symbol size.</summary>
    Public Structure sArrowHead
        Public HeadType As eArrowHeadTypes
        Public ScaleX As Double
        Public ScaleY As Double

        Public Sub New(ByVal inType As eArrowHeadTypes)
            HeadType = inType
            ScaleX = 1
            ScaleY = 1
        End Sub
    End Structure

    ''' <summary>Draws projected (model) coordinates on a device: a window of the model mapped to a device rectangle, Y up.</summary>
    Public Class cGraphicViewerGDI
        ''' <summary>
        ''' The model window that is mapped onto a device area of DeviceWidth by DeviceHeight device
        ''' units.
        ''' </summary>
        Public ProjectedBounds As New sBounds2D(0, 0, 1, 1)
        Public DeviceWidth As Double = 100
        Public DeviceHeight As Double = 100

        ''' <summary>
        ''' One uniform factor, the smaller of the two ratios, so the whole window fits without
        ''' distortion. The spare room on the other axis is left at the right or at the top, because
        ''' MinX maps to device 0 and MinY to the bottom edge. For example, a 10 by 5 window on 100
        ''' by 100 gives 10. A window with zero or negative width or height uses 1, which avoids
        ''' dividing by zero. The value is recomputed on every read.
        ''' </summary>
        Private ReadOnly Property ScaleFactor As Double
            Get
                Dim w As Double = ProjectedBounds.MaxX - ProjectedBounds.MinX
                Dim h As Double = ProjectedBounds.MaxY - ProjectedBounds.MinY
                If w <= 0 OrElse h <= 0 Then Return 1
                Return Math.Min(DeviceWidth / w, DeviceHeight / h)
            End Get
        End Property

        Public Function ProjectedToDeviceX(ByVal inX As Double) As Single
            Return CSng((inX - ProjectedBounds.MinX) * ScaleFactor)
        End Function

        Public Function ProjectedToDeviceY(ByVal inY As Double) As Single
            ' The Y axis is flipped so that MinY lands on DeviceHeight. With a 0..10 by 0..5
            ' window on 100 by 100, Y = 5 maps to 100 - 50 = 50.
            Return CSng(DeviceHeight - (inY - ProjectedBounds.MinY) * ScaleFactor)
        End Function

        ''' <summary>
        ''' Lengths are scaled without offset or flip and keep their sign. DeviceToProjectedW and
        ''' DeviceToProjectedH undo them.
        ''' </summary>
        Public Function ProjectedToDeviceW(ByVal inW As Double) As Single
            Return CSng(inW * ScaleFactor)
        End Function

        Public Function ProjectedToDeviceH(ByVal inH As Double) As Single
            Return CSng(inH * ScaleFactor)
        End Function

        Public Function ProjectedToDevice(ByVal inPt As sPoint2D) As PointF
            Return New PointF(ProjectedToDeviceX(inPt.X), ProjectedToDeviceY(inPt.Y))
        End Function

        Public Function DevicePointFromPoint2D(ByVal inPt As sPoint2D) As PointF
            Return ProjectedToDevice(inPt)
        End Function

        Public Function DeviceRectFromRect2D(ByVal inRect As cRectangle2D) As RectangleF
            Dim x As Single = ProjectedToDeviceX(inRect.X1)
            ' The device top-left corner comes from the model top edge Y1 + Height, because the
            ' flip turns the larger model Y into the smaller device Y. With the window above, X1
            ' 2, Y1 1, Width 3 and Height 2 give (20, 70, 30, 20).
            Dim y As Single = ProjectedToDeviceY(inRect.Y1 + inRect.Height)
            ' The height passes through Math.Abs but the width does not, so a negative Width stays
            ' negative.
            Return New RectangleF(x, y, ProjectedToDeviceW(inRect.Width), Math.Abs(ProjectedToDeviceH(inRect.Height)))
        End Function

        ''' <summary>Writes inText with its lower-left corner at the projected point, on a box of the draw properties' fill with inBoxed.</summary>
        Public Sub DrawTextAtPoint(ByVal inPaper As Graphics, ByVal inText As String, ByVal inTProps As sTextProperties, ByVal inPt As sPoint2D,
                                   ByVal inBoxed As Boolean, ByVal inDProps As sDrawProperties)
            ' Returns before any font or brush is created when there is no text.
            If String.IsNullOrEmpty(inText) Then Exit Sub
            ' Using disposes the font and brush from inTProps. The alignment and Angle of inTProps
            ' are not applied here.
            Using aFont As Font = inTProps.GetFont(), aBrush As Brush = inTProps.GetBrush()
                Dim sz As SizeF = inPaper.MeasureString(inText, aFont)
                Dim p As PointF = ProjectedToDevice(inPt)
                ' MeasureString works in device units, and device Y runs down. Subtracting the
                ' height therefore puts the bottom of the text on the projected point.
                p.Y -= sz.Height
                If inBoxed Then
                    ' The box is drawn whenever inBoxed is set, whatever the Filled and Outlined
                    ' flags of inDProps say. It is drawn first so the text lies on top.
                    inPaper.FillRectangle(inDProps.GetBrush, p.X, p.Y, sz.Width, sz.Height)
                    inPaper.DrawRectangle(inDProps.GetPen, p.X, p.Y, sz.Width, sz.Height)
                End If
                inPaper.DrawString(inText, aFont, aBrush, p)
            End Using
        End Sub

        Public Function DeviceToProjectedX(ByVal inX As Double) As Double
            ' Inverse of ProjectedToDeviceX. Device 20 maps back to 2 in the example window. It
            ' shares the fallback scale of 1 for a degenerate window.
            Return inX / ScaleFactor + ProjectedBounds.MinX
        End Function

        Public Function DeviceToProjectedY(ByVal inY As Double) As Double
            ' Undoes the flip. Device Y 70 gives (100 - 70) / 10 + 0 = 3.
            Return (DeviceHeight - inY) / ScaleFactor + ProjectedBounds.MinY
        End Function

        Public Function DeviceToProjectedW(ByVal inW As Double) As Double
            Return inW / ScaleFactor
        End Function

        Public Function DeviceToProjectedH(ByVal inH As Double) As Double
            Return inH / ScaleFactor
        End Function
    End Class

    ''' <summary>A 2D line from Pt1 to Pt2.</summary>
    Public Class cLine2D
        Public Pt1 As sPoint2D
        Public Pt2 As sPoint2D
        Public DrawProps As sDrawProperties
        Public LevelZ As Double

        Public Sub New()
        End Sub

        Public Sub New(ByVal inPt1 As sPoint2D, ByVal inPt2 As sPoint2D)
            Pt1 = inPt1
            Pt2 = inPt2
        End Sub

        Public Sub New(ByVal inX1 As Double, ByVal inY1 As Double, ByVal inX2 As Double, ByVal inY2 As Double)
            Me.New(New sPoint2D(inX1, inY1), New sPoint2D(inX2, inY2))
        End Sub

        ''' <summary>
        ''' Because sDrawProperties is a structure, the getter hands out a copy. To change one
        ''' field, go through the DrawProps field or assign a whole new value.
        ''' </summary>
        Public Property DrawProperties As sDrawProperties
            Get
                Return DrawProps
            End Get
            Set(value As sDrawProperties)
                DrawProps = value
            End Set
        End Property

        Public Function Length() As Double
            ' Euclidean distance between the ends; 0 for a line of zero length.
            Return Math.Sqrt((Pt2.X - Pt1.X) ^ 2 + (Pt2.Y - Pt1.Y) ^ 2)
        End Function

        Public Function AngleRad() As Double
            ' Atan2 gives a value in (-π, π] measured from +X. A line of zero length gives 0, and
            ' (0,0) to (0,1) gives π/2, which AngleDeg turns into 90.
            Return Math.Atan2(Pt2.Y - Pt1.Y, Pt2.X - Pt1.X)
        End Function

        Public Function AngleDeg() As Double
            Return AngleRad() * 180 / Math.PI
        End Function

        ''' <summary>True when the line runs towards +X, or straight up when it is vertical.</summary>
        Public Function GetMidPoint() As sPoint2D
            ' Averages the two ends, so (0,0) and (4,2) give (2,1).
            Return New sPoint2D((Pt1.X + Pt2.X) / 2, (Pt1.Y + Pt2.Y) / 2)
        End Function

        ''' <summary>True when (inX, inY) lies within the point merge tolerance of the segment.</summary>
        Public Function SelectAtPoint(ByVal inX As Double, ByVal inY As Double) As Boolean
            Dim dx As Double = Pt2.X - Pt1.X, dy As Double = Pt2.Y - Pt1.Y
            Dim l2 As Double = dx * dx + dy * dy
            ' t is where the foot of the perpendicular falls along the segment, clamped to 0..1.
            ' Beyond either end the distance is therefore measured to the nearer end point, and a
            ' zero-length line measures from Pt1. For example, on (0,0)-(10,0) the point (12,0)
            ' gives t = 1.2, clamped to 1, so the distance is 2.
            Dim t As Double = If(l2 = 0, 0, Math.Max(0, Math.Min(1, ((inX - Pt1.X) * dx + (inY - Pt1.Y) * dy) / l2)))
            Dim px As Double = Pt1.X + t * dx - inX, py As Double = Pt1.Y + t * dy - inY
            ' The comparison is inclusive, so a point exactly at the tolerance is selected.
            Return Math.Sqrt(px * px + py * py) <= xApp.App.Tol.PointMerge
        End Function

        Public Function IsAlongPositiveX() As Boolean
            If Pt2.X > Pt1.X Then Return True
            ' A vertical line counts as positive only when it runs up, and a zero-length line also
            ' counts as positive. For example, (1,5) to (1,2) gives False.
            If Pt2.X = Pt1.X Then Return Pt2.Y >= Pt1.Y
            Return False
        End Function

        Public Sub Reverse()
            Dim t As sPoint2D = Pt1
            Pt1 = Pt2
            Pt2 = t
        End Sub

        Public Sub Move(ByVal inDx As Double, ByVal inDy As Double)
            ' Moves both stored end points in place by calling Move on the fields themselves.
            Pt1.Move(inDx, inDy)
            Pt2.Move(inDx, inDy)
        End Sub

        ''' <summary>Rotates both ends about the origin by inAngle degrees, clockwise.</summary>
        Public Sub Rotate(ByVal inAngle As Double)
            Pt1.Rotate(inAngle)
            Pt2.Rotate(inAngle)
        End Sub

        Public Sub Rotate(ByVal inCX As Double, ByVal inCY As Double)
            Pt1.Rotate(inCX, inCY)
            Pt2.Rotate(inCX, inCY)
        End Sub

        ''' <summary>
        ''' Intersects the two segments. Returns 0 and the point in outPts(0) when they cross within
        ''' both, 1 when the lines cross outside a segment, 2 when they are parallel.
        ''' </summary>
        Public Function CheckIntersectionWithLine(ByVal inLine As cLine2D, ByRef outPts() As sPoint2D) As Integer
            Dim d1x As Double = Pt2.X - Pt1.X, d1y As Double = Pt2.Y - Pt1.Y
            Dim d2x As Double = inLine.Pt2.X - inLine.Pt1.X, d2y As Double = inLine.Pt2.Y - inLine.Pt1.Y
            ' The cross product of the two direction vectors is zero for parallel or collinear
            ' lines, or when either segment has zero length. In those cases the method returns 2
            ' and leaves outPts untouched. The 1e-9 test is absolute, so two segments of length
            ' 1e-5 count as parallel whatever their angle.
            Dim den As Double = d1x * d2y - d1y * d2x
            If Math.Abs(den) < 0.000000001 Then Return 2
            ' t and u are the positions along this segment and along inLine, found by Cramer's
            ' rule. For (0,0)-(2,0) against (1,-1)-(1,1), den = 4 and t = u = 0.5, giving the
            ' point (1,0) and result 0.
            Dim t As Double = ((inLine.Pt1.X - Pt1.X) * d2y - (inLine.Pt1.Y - Pt1.Y) * d2x) / den
            Dim u As Double = ((inLine.Pt1.X - Pt1.X) * d1y - (inLine.Pt1.Y - Pt1.Y) * d1x) / den
            ' A passed-in array is reused and only element 0 is written.
            If outPts Is Nothing Then ReDim outPts(0)
            ' The point is stored even when the result is 1, so outPts(0) then holds where the
            ' extended lines meet.
            outPts(0) = New sPoint2D(Pt1.X + t * d1x, Pt1.Y + t * d1y)
            Const tol As Double = 0.000000001
            ' The small tolerance lets ends that just touch count as inside despite rounding.
            If t >= -tol AndAlso t <= 1 + tol AndAlso u >= -tol AndAlso u <= 1 + tol Then Return 0
            Return 1
        End Function
    End Class

    ''' <summary>A list of 2D points held from index 1.</summary>
    Public Structure cPoints2D
        Public Points() As sPoint2D

        Public Sub New(ByVal inCount As Integer)
            ' ReDim gives inCount + 1 slots; slot 0 is spare and Count returns inCount. A default
            ' instance has no array, so Count is 0 and the item property has nothing to index.
            ' Copying the structure copies only the array reference, so both copies share the same
            ' points.
            ReDim Points(inCount)
        End Sub

        Default Public Property Item(ByVal Index As Integer) As sPoint2D
            Get
                Return Points(Index)
            End Get
            Set(value As sPoint2D)
                Points(Index) = value
            End Set
        End Property

        Public Function Count() As Integer
            If Points Is Nothing Then Return 0
            Return Points.GetUpperBound(0)
        End Function

        Public Sub Move(ByVal inDx As Double, ByVal inDy As Double)
            For i As Integer = 1 To Count()
                ' Array elements are variables, so Move changes the stored point itself.
                Points(i).Move(inDx, inDy)
            Next
        End Sub

        ''' <summary>Turns the points about the origin by inAngle degrees, clockwise.</summary>
        Public Sub Rotate(ByVal inAngle As Double)
            For i As Integer = 1 To Count()
                Points(i).Rotate(inAngle)
            Next
        End Sub

        Public Sub Rotate(ByVal inCX As Double, ByVal inCY As Double)
            For i As Integer = 1 To Count()
                Points(i).Rotate(inCX, inCY)
            Next
        End Sub
    End Structure

    ''' <summary>A list of 2D lines held from index 1.</summary>
    Public Structure cLines2D
        Public Lines() As cLine2D

        Public Sub New(ByVal inCount As Integer)
            ' Same layout as cPoints2D: slot 0 is spare and the slots start out as Nothing, which
            ' the loops below skip.
            ReDim Lines(inCount)
        End Sub

        Public Function Count() As Integer
            If Lines Is Nothing Then Return 0
            Return Lines.GetUpperBound(0)
        End Function

        Public Sub Move(ByVal inDx As Double, ByVal inDy As Double)
            For i As Integer = 1 To Count()
                If Lines(i) IsNot Nothing Then Lines(i).Move(inDx, inDy)
            Next
        End Sub

        Public Sub Rotate(ByVal inAngle As Double)
            For i As Integer = 1 To Count()
                If Lines(i) IsNot Nothing Then Lines(i).Rotate(inAngle)
            Next
        End Sub

        Public Sub Rotate(ByVal inCX As Double, ByVal inCY As Double)
            For i As Integer = 1 To Count()
                If Lines(i) IsNot Nothing Then Lines(i).Rotate(inCX, inCY)
            Next
        End Sub
    End Structure

    ''' <summary>An open 2D polyline through Points (from index 1).</summary>
    Public Class cPolyLine2D
        Public Points As cPoints2D
        Public DrawProps As sDrawProperties

        Public Sub New()
            ' Gives a point list with only the spare slot rather than Nothing, so Count returns 0
            ' and the loops do nothing.
            Points = New cPoints2D(0)
        End Sub

        Public Sub New(ByVal inCount As Integer)
            Points = New cPoints2D(inCount)
        End Sub
    End Class

    ''' <summary>A rectangle from its lower-left corner (X1, Y1) with Width and Height.</summary>
    Public Class cRectangle2D
        Public X1 As Double
        Public Y1 As Double
        Public Width As Double
        Public Height As Double
        Public DrawProps As sDrawProperties

        Public Sub New()
        End Sub

        Public Sub New(ByVal inX1 As Double, ByVal inY1 As Double, ByVal inWidth As Double, ByVal inHeight As Double)
            X1 = inX1 : Y1 = inY1 : Width = inWidth : Height = inHeight
        End Sub

        ''' <summary>A rectangle of inWidth by inHeight at the origin.</summary>
        Public Sub New(ByVal inWidth As Double, ByVal inHeight As Double)
            Me.New(0, 0, inWidth, inHeight)
        End Sub

        ''' <summary>An empty rectangle, drawn with a black outline when inDoInitialize is set.</summary>
        Public Sub New(ByVal inDoInitialize As Boolean)
            ' Without initialization, Filled and Outlined both stay False, so Draw2D draws nothing
            ' until DrawProps is set.
            If inDoInitialize Then DrawProps = New sDrawProperties(Color.Black)
        End Sub

        Public Function GetX2() As Double
            Return X1 + Width
        End Function

        Public Function GetY2() As Double
            Return Y1 + Height
        End Function

        Public Function GetMidX() As Double
            Return X1 + Width / 2
        End Function

        Public Function GetMidY() As Double
            Return Y1 + Height / 2
        End Function

        ''' <summary>From an attribute list X1, Y1, Width, Height (index 1 on).</summary>
        Public Sub New(ByVal inVals() As Double)
            ' inVals must not be Nothing. An array whose upper bound is below 4 leaves all four
            ' values at 0.
            If inVals.GetUpperBound(0) >= 4 Then
                X1 = inVals(1) : Y1 = inVals(2) : Width = inVals(3) : Height = inVals(4)
            End If
        End Sub

        Public Function Duplicate() As cRectangle2D
            ' DrawProps is a structure, so the copy's properties are independent of this
            ' rectangle's.
            Return New cRectangle2D(X1, Y1, Width, Height) With {.DrawProps = DrawProps}
        End Function

        Public Sub Move(ByVal inDx As Double, ByVal inDy As Double)
            X1 += inDx
            Y1 += inDy
        End Sub

        Public Sub Scale(ByVal inSx As Double, ByVal inSy As Double)
            ' Scales about the origin, so the corner moves as well. For example, (2,1,3,2) scaled
            ' by 2 becomes (4,2,6,4).
            X1 *= inSx : Y1 *= inSy : Width *= inSx : Height *= inSy
        End Sub

        Public Sub Draw2D(ByVal inPaper As Graphics, ByVal inViewer As cGraphicViewerGDI)
            Dim r As RectangleF = inViewer.DeviceRectFromRect2D(Me)
            ' Fill comes before outline so the outline stays visible on top.
            If DrawProps.Filled Then inPaper.FillRectangle(DrawProps.GetBrush, r)
            If DrawProps.Outlined Then inPaper.DrawRectangle(DrawProps.GetPen, r.X, r.Y, r.Width, r.Height)
        End Sub

        Public Sub WriteAttributesToXML(ByRef inFile As cXMLFile, ByVal inTabs As Integer, ByVal inTag As String)
            ' Writes the geometry only; DrawProps is not written.
            inFile.WriteAttributeLine(inTag, inTabs, "X1", xApp.DblToStr(X1), "Y1", xApp.DblToStr(Y1),
                                      "Width", xApp.DblToStr(Width), "Height", xApp.DblToStr(Height))
        End Sub
    End Class

    ''' <summary>A dimension line measuring Pt1 to Pt2, drawn at the offset of Pt3, with its caption.</summary>
    Public Class cDimLine2D
        Public Pt1 As sPoint2D
        Public Pt2 As sPoint2D
        Public Pt3 As sPoint2D
        Public Caption As String
        Public DrawProps As sDrawProperties
        Public TextProps As sTextProperties

        Public Sub New()
        End Sub

        Public Sub New(ByVal inPt1 As sPoint2D, ByVal inPt2 As sPoint2D, ByVal inPt3 As sPoint2D, ByVal inCaption As String)
            Pt1 = inPt1 : Pt2 = inPt2 : Pt3 = inPt3 : Caption = inCaption
        End Sub

        Public Sub Move(ByVal inDx As Double, ByVal inDy As Double)
            ' All three points move together, which keeps the offset of Pt3 from the measured
            ' pair.
            Pt1.Move(inDx, inDy) : Pt2.Move(inDx, inDy) : Pt3.Move(inDx, inDy)
        End Sub

        Public Sub Rotate(ByVal inAngle As Double)
            Pt1.Rotate(inAngle) : Pt2.Rotate(inAngle) : Pt3.Rotate(inAngle)
        End Sub
    End Class

    ''' <summary>A list of selectable items from index 1; frmGRSelectedList shows and picks them.</summary>
    Public Structure sSelectableList
        Public Items() As sSelectableItem

        Public Sub Add(ByVal inCaption As String, ByVal inTag As Object)
            ' The first Add creates the spare slot 0 and then grows the array, so items start at
            ' index 1. Each Add copies the array, and a copy of this structure made earlier keeps
            ' the old array without the new item.
            If Items Is Nothing Then ReDim Items(0)
            ReDim Preserve Items(Items.GetUpperBound(0) + 1)
            Items(Items.GetUpperBound(0)) = New sSelectableItem With {.Caption = inCaption, .Tag = inTag}
        End Sub

        ''' <summary>The captions (with inCaptions) or tags of the items, in order.</summary>
        Public Function Values(ByVal inCaptions As Boolean) As Object()
            If Items Is Nothing Then Return New Object() {}
            ' Sized to the upper bound, so item i lands at index i - 1. When only the spare slot
            ' exists, the result is an empty array.
            Dim outVals(Items.GetUpperBound(0) - 1) As Object
            For i As Integer = 1 To Items.GetUpperBound(0)
                outVals(i - 1) = If(inCaptions, CObj(Items(i).Caption), Items(i).Tag)
            Next
            Return outVals
        End Function
    End Structure

    Public Structure sSelectableItem
        Public Caption As String
        Public Tag As Object
        Public Selected As Boolean
    End Structure

    ''' <summary>An optional contourer that a colour scale can carry.</summary>
    Public Class cColoContours
    End Class

    Public Class cViewOptions
        Public Sub New()
        End Sub
        Public Sub New(ByVal inDef As Integer)
        End Sub
    End Class

    Public Class cGrView2D
    End Class

    ''' <summary>A 2D view of a 3D model: the entities projected on one plane.</summary>
    Public Structure sView2D
        Public Caption As cViewCaption
        ''' <summary>
        ''' The three lists are created only by this constructor; a default sView2D has them as
        ''' Nothing.
        ''' </summary>
        Public Lines As List(Of cLine2D)
        Public Areas As List(Of cPolygon2D)
        Public DimLines As List(Of cDimLine2D)

        Public Sub New(ByVal inCaption As String)
            Caption = inCaption
            Lines = New List(Of cLine2D)
            Areas = New List(Of cPolygon2D)
            DimLines = New List(Of cDimLine2D)
        End Sub
    End Structure

    Public Class cTextProperties
        Inherits Common.cBaseObject
        Public Props As sTextProperties
        Public Sub New()
        End Sub
        Public Sub New(ByVal inColor As Color, ByVal inName As String, ByVal inSize As Double)
            Props = New sTextProperties(inColor, inName, inSize)
        End Sub
        Public Overrides Function Clone() As ZENLELIX.ZenvoTia.cModelBase
            ' The structure copy shares the TabWidths array reference with the original.
            Return New cTextProperties With {.Props = Props}
        End Function
    End Class

    Public Class cShapeDrawProperties
        Inherits Common.cBaseObject
        Public Props As sDrawProperties
        Public Sub New()
        End Sub
        Public Sub New(ByVal inColor As Color, ByVal inWidth As Double)
            ' Same settings as sDrawProperties(Color, Double): fill equal to the line colour,
            ' unfilled, outlined.
            Props = New sDrawProperties(inColor, inWidth, inColor, False, True)
        End Sub
        Public Overrides Function Clone() As ZENLELIX.ZenvoTia.cModelBase
            Return New cShapeDrawProperties With {.Props = Props}
        End Function
    End Class

    Public Class cGraphicObject
    End Class

    Public Class cGraphicModel
        Inherits Common.cBaseObject
        ''' <summary>
        ''' Starts as all zeros rather than sBounds2D.Empty, so updating it with points always keeps
        ''' the origin inside the extent.
        ''' </summary>
        Public ProjectedBounds As sBounds2D

        Public Sub New()
        End Sub

        Public Sub New(ByVal DoInitialize As Boolean)
            MyBase.New(DoInitialize)
        End Sub

        Public Overridable Sub UpdateTreeView(ByVal inNode As System.Windows.Forms.TreeNode, Optional ByVal inAddChildren As Boolean = True)
            ' This base version only copies Caption into the node text; overriding classes build
            ' on it.
            inNode.Text = Me.Caption
        End Sub
    End Class
End Namespace
