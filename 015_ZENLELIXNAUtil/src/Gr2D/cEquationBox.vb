' Draws a typed formula as a rotatable, selectable 2D entity. ParseEquation sends the text through
' cReportEquationConverter, which splits it into MathML-style tags kept in mMathXML. It then
' passes those tags through cMathElement nodes, which build a tree of cReportDrawEquationBase
' objects kept in mEquation. Draw2D moves and rotates the Graphics origin to the projected
' reference point, or in fitted mode to a rectangle corner, and the tree lays itself out in
' projected units relative to that origin. The drawn box is kept in DrawnRect for SelectAtPoint.
' Script size and position ratios are shared by all boxes, and parse or draw errors are swallowed.
Imports ZENLELIX.NAUtil.Common

Namespace Gr2D

    ''' <summary>
    ''' Implements iGraphicEntity2D so the viewer can draw, move, select and save it like other
    ''' entities. EntityType and the default XMLTag both report it as a text box, so files and type
    ''' checks treat it as one.
    ''' </summary>
    Public Class cEquationBox
        Implements iGraphicEntity2D

        ''' <summary>
        ''' Source formula. Assigning this public field directly does not re-parse it: mEquation
        ''' keeps drawing the previous formula until a constructor or SetParameters calls
        ''' ParseEquation.
        ''' </summary>
        Public Text As String
        ''' <summary>
        ''' Rotation in degrees. Draw2D turns angles whose whole part lies from 100 to 280 by 180,
        ''' so the formula is never drawn upside down. Rotate adds to this value.
        ''' </summary>
        Public Angle As Double
        ''' <summary>
        ''' Projected-space anchor used as the drawing origin in normal mode; Move and Scale update
        ''' it together with Rectangle so both modes stay in step.
        ''' </summary>
        Public RefPoint As sPoint2D
        Public LToR As Boolean
        Public MembTag As String
        ''' <summary>
        ''' Display tag; when it is non-empty WriteToXML writes it in place of the text properties.
        ''' </summary>
        Public DispTag As String

        ''' <summary>
        ''' Font, colour, alignment and caps settings. Draw2D pushes them down the whole equation
        ''' tree on every draw, so changing them needs no re-parse.
        ''' </summary>
        Public TextProps As sTextProperties
        Public DrawProps As sDrawProperties

        ''' <summary>
        ''' When True, Draw2D ignores RefPoint and Angle and draws unrotated from a corner of
        ''' Rectangle, and WriteToXML saves Rectangle instead of RefPoint.
        ''' </summary>
        Public FitInRect As Boolean
        ''' <summary>
        ''' Frame used in fitted mode. Its DrawProps also supply the pen for outlines drawn in
        ''' normal mode.
        ''' </summary>
        Public Rectangle As cRectangle2D
        ''' <summary>
        ''' Outline around the formula. In normal mode Rectangle and Hexagon draw a rectangle and
        ''' Ellipse an ellipse, while Triangle and Diamond draw nothing. In fitted mode only
        ''' Rectangle draws anything, and it does so by drawing the frame itself.
        ''' </summary>
        Public Outline As BasicShapeTypes

        ''' <summary>
        ''' Node name used by WriteToXML; it is reset to TextBox there when found empty.
        ''' </summary>
        Public XMLTag As String
        ''' <summary>
        ''' Draw2D returns at once while this is False.
        ''' </summary>
        Public Alive As Boolean
        Public Tag As String

        'Edit Support
        Public RefPtPrev As sPoint2D
        ''' <summary>
        ''' Previous text; with RefPtPrev it is filled by CopyCurrentToPrevious and written to XML
        ''' only when Edited is set.
        ''' </summary>
        Public TextPrev As String
        ''' <summary>
        ''' Set on each normal-mode draw in projected units. X1 and Y1 hold the centre of the drawn
        ''' box, not a corner, and SelectAtPoint builds its hit polygon around that centre. Until
        ''' the first draw it is the rectangle created in the constructor.
        ''' </summary>
        Public DrawnRect As cRectangle2D 'used in select

#Region " Constructors "

        ''' <summary>
        ''' Parameterless form; it chains to the initializing constructor so every owned object
        ''' exists before use.
        ''' </summary>
        Public Sub New()
            Me.New(True)
        End Sub

        ''' <summary>
        ''' Creates every owned object, so later code can dereference points, rectangles and the
        ''' collection without checks. mEquation starts as an empty collection, so drawing before
        ''' any text is parsed draws nothing.
        ''' </summary>
        Public Sub New(inDoInitialize As Boolean)
            XMLTag = "TextBox"
            Alive = True
            Rectangle = New cRectangle2D(True)
            RefPoint = New sPoint2D()
            RefPtPrev = New sPoint2D()
            DrawnRect = New cRectangle2D(True)
            TextProps = New sTextProperties()
            DrawProps = New sDrawProperties()
            mEquation = New cReportDrawEquationCollection
        End Sub

        ''' <summary>
        ''' The text must not be Nothing, since Trim is called on it. Leading and trailing blanks
        ''' are removed before parsing, so they never reach the tokenizer.
        ''' </summary>
        Public Sub New(inTxt As String)
            Me.New(True)
            Text = inTxt.Trim
            ParseEquation(Me.Text)
        End Sub

        ''' <summary>
        ''' Sets the anchor and angle as well as the text. ParseEquation reads only the text, so the
        ''' order of these assignments does not matter.
        ''' </summary>
        Public Sub New(inTxt As String, inPt As sPoint2D, inAngle As Double)
            Me.New(True)
            Text = inTxt.Trim
            RefPoint = inPt
            Angle = inAngle
            ParseEquation(Me.Text)
        End Sub

        ''' <summary>
        ''' Builds the anchor from coordinates and applies inProp through TextProperties before
        ''' parsing.
        ''' </summary>
        Public Sub New(inTxt As String, inX As Double, inY As Double, inProp As sTextProperties)
            Me.New(True)
            Text = inTxt.Trim
            RefPoint = New sPoint2D(inX, inY)
            TextProperties = inProp
            ParseEquation(Me.Text)

        End Sub

        ''' <summary>
        ''' Adds a display tag; a non-empty DispTag makes WriteToXML save the tag instead of the
        ''' text properties.
        ''' </summary>
        Public Sub New(inTxt As String, inPt As sPoint2D, inAngle As Double, inDispTag As String)
            Me.New(True)
            Text = inTxt.Trim
            RefPoint = inPt
            Angle = inAngle
            XMLTag = "TextBox"
            DispTag = inDispTag
            ParseEquation(Me.Text)

        End Sub

#End Region

        ''' <summary>
        ''' Replaces text, anchor and style and re-parses, so a changed formula takes effect on the
        ''' next draw. The anchor is changed in place through its X and Y rather than replaced.
        ''' </summary>
        Public Sub SetParameters(inTxt As String, inX As Double, inY As Double, inProp As sTextProperties)

            Text = inTxt.Trim
            RefPoint.X = inX
            RefPoint.Y = inY
            TextProperties = inProp
            ParseEquation(Me.Text)

        End Sub

        ''' <summary>
        ''' Moves the anchor and swaps the style without re-parsing, for changes that leave the text
        ''' alone. The next Draw2D hands the new style to every node of the tree.
        ''' </summary>
        Public Sub UpdateParameters(inX As Double, inY As Double, inProp As sTextProperties)

            RefPoint.X = inX
            RefPoint.Y = inY
            TextProperties = inProp

        End Sub

#Region " Support Properties "

        ''' <summary>
        ''' Exposes DrawProps for the interface. Draw2D takes outline pens from Rectangle.DrawProps
        ''' rather than from this value.
        ''' </summary>
        Public Property DrawProperties As sDrawProperties Implements iGraphicEntity2D.DrawProperties
            Get
                Return DrawProps
            End Get
            Set(value As sDrawProperties)
                Me.DrawProps = value
            End Set
        End Property

        Public Property TextProperties As sTextProperties Implements iGraphicEntity2D.TextProperties
            Get
                Return TextProps
            End Get
            Set(value As sTextProperties)
                Me.TextProps = value
            End Set
        End Property

        Public Property DisplayTag As String Implements iGraphicEntity2D.DisplayTag
            Get
                Return DispTag
            End Get
            Set(value As String)
                DispTag = value
            End Set
        End Property

        Public Property IsAlive As Boolean Implements iGraphicEntity2D.IsAlive
            Get
                Return Alive
            End Get
            Set(value As Boolean)
                Alive = value
            End Set
        End Property

        ''' <summary>
        ''' When True, WriteToXML also writes the previous caption and previous anchor.
        ''' </summary>
        Public Property Edited As Boolean
            Get
                Return myEdited
            End Get
            Set(Value As Boolean)
                myEdited = Value
            End Set
        End Property

        ''' <summary>
        ''' Arrow heads do not apply to a formula: the getter returns Nothing and assignments are
        ''' ignored, as they are for ArrowStart below.
        ''' </summary>
        Public Property ArrowEnd As sArrowHead Implements iGraphicEntity2D.ArrowEnd
            Get
                Return Nothing
            End Get
            Set(value As sArrowHead)
            End Set
        End Property

        Public Property ArrowStart As sArrowHead Implements iGraphicEntity2D.ArrowStart
            Get
                Return Nothing
            End Get
            Set(value As sArrowHead)
            End Set
        End Property

        ''' <summary>
        ''' Tag string built by the converter for the current text. For x^2 it holds &lt;math&gt;,
        ''' &lt;msup&gt;, &lt;mi&gt;x&lt;/mi&gt;, &lt;mn&gt;2&lt;/mn&gt;, &lt;/msup&gt; and
        ''' &lt;/math&gt;, one per line.
        ''' </summary>
        <System.ComponentModel.Browsable(False)>
        Public ReadOnly Property MathXML As String
            Get
                Return mMathXML
            End Get
        End Property

        ''' <summary>
        ''' Largest line count in the parsed tree, worked out in ParseEquation. A fraction counts
        ''' its top and bottom lines together, so a/b gives 2.
        ''' </summary>
        <System.ComponentModel.Browsable(False)>
        Public ReadOnly Property NumberofLines As Integer
            Get
                Return mEquation.Line
            End Get
        End Property

        ''' <summary>
        ''' Height of the tree as last laid out. It is set only inside mEquation.Draw2D, so it reads
        ''' 0 before the first draw.
        ''' </summary>
        <System.ComponentModel.Browsable(False)>
        Public ReadOnly Property Height As Double
            Get
                Return mEquation.Height
            End Get
        End Property

        ''' <summary>
        ''' Size of scripts relative to the base text, default 0.5. The value is Shared, so changing
        ''' it on one box changes it for every box. An item picks up the new ratio when its
        ''' TextProperty is next assigned, which happens on each draw.
        ''' </summary>
        Public Property ScriptSizeRatio As Double
            Get
                Return cReportDrawEquationBase.ScriptSizeRatio
            End Get
            Set(value As Double)
                cReportDrawEquationBase.ScriptSizeRatio = value
            End Set
        End Property

        ''' <summary>
        ''' Shared by all boxes, default 0.1. When it is 0, superscript items sit level with the
        ''' base; otherwise they are shifted by half their height for each line they span beyond the
        ''' first.
        ''' </summary>
        Public Property SuperScriptPosition As Double
            Get
                Return cReportDrawEquationBase.SuperScriptPosition
            End Get
            Set(value As Double)
                cReportDrawEquationBase.SuperScriptPosition = value
            End Set
        End Property

        ''' <summary>
        ''' Shared by all boxes, default 0.9. Subscript items are placed by their own height
        ''' whatever this holds; only plain string subscripts consult it.
        ''' </summary>
        Public Property SubScriptPosition As Double
            Get
                Return cReportDrawEquationBase.SubScriptPosition
            End Get
            Set(value As Double)
                cReportDrawEquationBase.SubScriptPosition = value
            End Set
        End Property

#End Region

        ''' <summary>
        ''' Draws the formula with its origin at RefPoint turned by the display angle, outlines it
        ''' if asked, then stores the drawn box for selection. The Graphics transform is replaced
        ''' during the call and reset at the end, so a transform the caller set beforehand is lost.
        ''' </summary>
        Public Sub Draw2D(inPaper As Graphics, inViewer As cGraphicViewerGDI) Implements iGraphicEntity2D.Draw2D
            If Text = "" Or Me.Alive = False Then
                Return
            End If

            ' Fitted mode takes its own path and returns. No rotation, outline sizing or DrawnRect
            ' update happens there.
            If FitInRect Then
                Dim Fact As Double = 1
                DrawTextInRectangle(inPaper, inViewer, Text, Me.TextProps, Rectangle, Fact)
                Return
            End If


            Dim wAngle As Double
            ' Only the whole-degree part decides the flip. An angle of 200 is drawn at 20 and 100
            ' at -80, while 99.9 (whole part 99) and 281 are drawn as given.
            Dim wDouble As Double = Int(Angle)
            If wDouble >= 100 AndAlso wDouble <= 280 Then
                wAngle = Angle - 180
            Else
                wAngle = Angle
            End If

            'setup text box matrix for rotation and translation
            Dim wPointF = inViewer.ProjectedToDevice(RefPoint)

            ' Translating first and rotating second turns the formula about the anchor itself. The
            ' angle is negated because device Y grows downward.
            Dim wMatrix As New System.Drawing.Drawing2D.Matrix()
            wMatrix.Translate(wPointF.X, wPointF.Y)
            wMatrix.Rotate(-wAngle)
            inPaper.Transform = wMatrix

            Dim wString As String
            wString = Text
            ' AllCaps changes only the string measured for the outline; the tree draws the parsed
            ' text as typed.
            If TextProps.AllCaps Then wString = wString.ToUpper()
            Dim wPen As System.Drawing.Pen = TextProps.GetPen
            Dim wBrush As System.Drawing.Brush = TextProps.GetBrush
            Dim wFont As System.Drawing.Font = TextProps.GetFont
            ' The two extra characters widen the measured box beyond the text. The size is in
            ' device units and feeds only the outline and DrawnRect, not the equation layout.
            Dim wSize As System.Drawing.SizeF = inPaper.MeasureString((wString & "XX"), wFont)
            Dim wPt As New System.Drawing.PointF(0, 0)

            wString = " " & wString
            ' The style is pushed into the tree on each draw, so changes made through
            ' UpdateParameters show without re-parsing. The tree draws at the transformed origin.
            mEquation.TextProperty = TextProps
            mEquation.Draw2D(inPaper, inViewer)

            If Me.Outline = BasicShapeTypes.None Then
                'do nothing
            Else
                ' Grows the box. The origin moves back by half a tenth of each dimension, and
                ' width and height each grow by a tenth of the height. A 100 by 20 measurement
                ' gives a box from (-5,-1) that is 102 by 22.
                Dim wAddW As Double = wSize.Width / 10
                Dim wAddH As Double = wSize.Height / 10
                wPt.X = wPt.X - wAddW / 2
                wPt.Y = wPt.Y - wAddH / 2
                wSize.Width = wSize.Width + wAddH
                wSize.Height = wSize.Height + wAddH
                ' The text pen is released and replaced with the pen from Rectangle.DrawProps.
                ' That pen draws the outline and is disposed at the end of the method.
                wPen.Dispose()
                wPen = Rectangle.DrawProps.GetPen
                Select Case Outline
                    Case BasicShapeTypes.None
                        'do nothing
                    Case BasicShapeTypes.Rectangle
                        inPaper.DrawRectangle(wPen, wPt.X, wPt.Y, wSize.Width, wSize.Height)
                    Case BasicShapeTypes.Ellipse
                        Dim wRectangle As New RectangleF(wPt, wSize)
                        inPaper.DrawEllipse(wPen, wRectangle)
                    Case BasicShapeTypes.Triangle
                        'do nothing
                    Case BasicShapeTypes.Hexagon
                        inPaper.DrawRectangle(wPen, wPt.X, wPt.Y, wSize.Width, wSize.Height)
                    Case BasicShapeTypes.Diamond
                        'do nothing

                End Select
            End If

            ' Maps the box centre back to projected space for selection. The centre is found in
            ' local device coordinates, rotated by the display angle, moved to the anchor's device
            ' point and converted. For the 102 by 22 box above the local centre is (46,10);
            ' without an outline it is half the measured size.
            Dim wRefPt As sPoint2D = New sPoint2D()

            wRefPt.X = wPt.X + wSize.Width / 2
            wRefPt.Y = wPt.Y + wSize.Height / 2
            wRefPt.Rotate(wAngle)
            wRefPt.Move(wPointF.X, wPointF.Y)
            wRefPt.X = inViewer.DeviceToProjectedX(wRefPt.X)
            wRefPt.Y = inViewer.DeviceToProjectedY(wRefPt.Y)
            ' X1 and Y1 receive the centre, and the size is converted with the width and height
            ' conversions; SelectAtPoint expects exactly this layout.
            With DrawnRect
                .X1 = wRefPt.X
                .Y1 = wRefPt.Y
                .Width = inViewer.DeviceToProjectedW(wSize.Width)
                .Height = inViewer.DeviceToProjectedH(wSize.Height)

            End With

            ' Restores the identity transform so later entities draw in plain device coordinates.
            inPaper.ResetTransform()

            wPen.Dispose()
            wBrush.Dispose()
            wFont.Dispose()
        End Sub

        ''' <summary>
        ''' In fitted mode the equation starts at the rectangle's top-left corner (X1, Y2). Errors are swallowed, so
        ''' one bad box does not stop the rest of the drawing.
        ''' </summary>
        Private Sub DrawTextInRectangle(inPaper As Graphics, inViewer As cGraphicViewerGDI, _
                                        inText As String, _
                                        inTProps As sTextProperties, inRect As cRectangle2D, inFact As Double)

            ' Font built from the properties with inFact. It and the brush are disposed at the
            ' end, after the Try block.
            Dim wFont As Font = inTProps.GetFont(inFact)
            Dim wBold As Boolean = inTProps.Bold
            Dim wItalic As Boolean = inTProps.Italic
            Dim wUnderline As Boolean = inTProps.Underline
            Dim wBoldItal As Boolean = inTProps.Bold And inTProps.Italic
            Dim wBoldItalUL As Boolean = inTProps.Bold And inTProps.Italic And inTProps.Underline
            Dim wItalCUL As Boolean = inTProps.Italic And inTProps.Underline
            Dim wDevRect = inViewer.DeviceRectFromRect2D(inRect)

            Dim wBrush As Brush = New System.Drawing.SolidBrush(inTProps.Color)
            Dim wSFormat As New StringFormat
            Dim wTabWidths() As Single
            ' Tab stops: entries 1 to the upper bound of TabWidths become the stop widths and
            ' entry 0 is skipped, so an array with upper bound 3 yields three widths. FirstTab
            ' gives the offset of the first stop.
            If Not inTProps.TabWidths Is Nothing Then
                Dim wMax As Integer = inTProps.TabWidths.GetUpperBound(0) - 1
                ReDim wTabWidths(wMax)
                For i As Integer = 0 To wMax
                    wTabWidths(i) = inTProps.TabWidths(i + 1)
                Next
                wSFormat.SetTabStops(inTProps.FirstTab, wTabWidths)
            End If
            ' Unknown vertical alignments fall back to centred and unknown horizontal ones to Near
            ' (left).
            Select Case inTProps.VAlign
                Case VerAlignTypes.Mid
                    wSFormat.LineAlignment = StringAlignment.Center
                Case VerAlignTypes.Top
                    wSFormat.LineAlignment = StringAlignment.Near
                Case VerAlignTypes.Bot
                    wSFormat.LineAlignment = StringAlignment.Far
                Case Else
                    wSFormat.LineAlignment = StringAlignment.Center
            End Select
            Select Case inTProps.HAlign
                Case HorAlignTypes.Mid
                    wSFormat.Alignment = StringAlignment.Center
                Case HorAlignTypes.Left
                    wSFormat.Alignment = StringAlignment.Near
                Case HorAlignTypes.Right
                    wSFormat.Alignment = StringAlignment.Far
                Case Else
                    wSFormat.Alignment = StringAlignment.Near
            End Select

            Dim wString As String
            wString = inText
            If inTProps.AllCaps = True Then wString = wString.ToUpper
            Try
                ' Only a Rectangle outline draws here, by drawing the frame rectangle itself;
                ' other outline kinds draw nothing in fitted mode.
                Select Case Outline
                    Case BasicShapeTypes.Rectangle
                        Rectangle.Draw2D(inPaper, inViewer)
                End Select

                mEquation.TextProperty = TextProps
                ' The tree's Location is forced to (0,0), so no offset left from earlier layout
                ' moves the start. No rotation is applied in this mode.
                Dim wCorner = inViewer.ProjectedToDevice(New sPoint2D(Rectangle.X1, Rectangle.GetY2))
                Dim wMatrix As New System.Drawing.Drawing2D.Matrix()
                wMatrix.Translate(wCorner.X, wCorner.Y)
                inPaper.Transform = wMatrix
                mEquation.Location = New Point2S(0, 0)
                mEquation.Draw2D(inPaper, inViewer)
            Catch ex As Exception
            End Try
            ' Placed after the Try so the transform is restored even when drawing failed part way.
            inPaper.ResetTransform()

            wBrush.Dispose()
            wFont.Dispose()
        End Sub

        ''' <summary>
        ''' Moves both the anchor and the frame, so either drawing mode follows. DrawnRect keeps the
        ''' old place until the next draw recomputes it.
        ''' </summary>
        Public Sub Move(inDx As Double, inDy As Double) Implements iGraphicEntity2D.Move
            Rectangle.Move(inDx, inDy)
            RefPoint.Move(inDx, inDy)
        End Sub

        ''' <summary>
        ''' Rebuilds the drawable tree from the text. The converter gives a tag string, and the
        ''' parser turns it into a tree that becomes the single entry of a fresh collection. Line
        ''' counts are then worked out so NumberofLines is ready before drawing. Replacing
        ''' mEquation, rather than clearing it, means a box made by Duplicate keeps the old shared
        ''' tree.
        ''' </summary>
        Private Sub ParseEquation(inText As String)
            Dim wConverter As New cReportEquationConverter(inText)
            mMathXML = wConverter.XML
            mEquation = New cReportDrawEquationCollection
            Dim wParser As New cReportEquationParser(mMathXML)
            mEquation.Add(wParser.Equation)
            mEquation.ComputeNumberofLines()
            mEquation.ComputeParenthesisHeight()
        End Sub

#Region " Equation Parsing "

        ''' <summary>
        ''' Thin wrapper that strips the line breaks the converter put between tags and hands the
        ''' single-line string to a root cMathElement.
        ''' </summary>
        Private Class cReportEquationParser
            Private mMathML As String
            Private mList As New List(Of String)
            Private mMathMLElement As cMathElement
            Private mEquationCollection As New cReportDrawEquationCollection

            Public Sub New(inMathML As String)
                mMathML = inMathML
                ParseToList()
            End Sub

            Private Sub ParseToList()
                ' The breaks must go because GetFirstElement splits text at '<'. A break between
                ' tags would become a blank text child, and ParseContent stops at the first blank
                ' child, dropping the rest.
                mMathML = mMathML.Replace(vbCrLf, "")
                mMathMLElement = New cMathElement(mMathML)
                mEquationCollection.Add(mMathMLElement.Equation)
            End Sub

            ''' <summary>
            ''' Returns the root node's draw object: its single object, or a row wrapping several.
            ''' </summary>
            Public ReadOnly Property Equation As cReportDrawEquationBase
                Get
                    Return mMathMLElement.Equation
                End Get
            End Property

        End Class

        ''' <summary>
        ''' One node of the tag tree. The constructor splits its markup into tag and text tokens and
        ''' takes the first token as its element name. It carves the tokens between that tag and its
        ''' matching close into child nodes, then turns itself and its children into draw objects in
        ''' mEquation. A node made from plain text keeps the text as its name, with no children and
        ''' no draw objects; its parent reads the name instead.
        ''' </summary>
        Private Class cMathElement
            ''' <summary>
            ''' Flat token list of this node's markup; ParseContent consumes it from the front.
            ''' </summary>
            Private mList As New List(Of String)
            ''' <summary>
            ''' Child nodes, one per complete element or text run, in document order.
            ''' </summary>
            Private mContent As New List(Of cMathElement)
            Private mElement As String
            Private mXML As String
            ''' <summary>
            ''' Draw objects built for this node; the Equation property merges them into one.
            ''' </summary>
            Private mEquation As New List(Of cReportDrawEquationBase)

            Public Sub New(inXML As String)
                mXML = inXML
                ' Fence tags are rewritten first, so a parenthesised group reaches the parser as a
                ' run of ( and ) text items rather than a nested element. The msup handling below
                ' depends on this.
                mXML = ProcessFenced(inXML)

                ' Blank markup leaves an empty node. An exception during parsing leaves the node
                ' holding whatever it had built so far.
                If mXML.Trim <> "" Then
                    Try
                        ParseToList(mXML)
                        ParseContent()
                        ParseToRenderer()
                    Catch ex As Exception

                    End Try
                End If
            End Sub


            ''' <summary>
            ''' Turns one entity token such as &amp;alpha; into its character. Only exact names
            ''' match, and case chooses the upper or lower Greek letter. Any other string comes back
            ''' unchanged, so plain text names pass through.
            ''' </summary>
            Private Function ProcessGreekCharacters(dText As String) As String
                Select Case dText
                    Case "&div;"
                        dText = "/"

                    Case "&equiv;"
                        dText = "≡"

                    Case "&cong;"
                        dText = "≅"

                    Case "&asymp;"
                        dText = "≈"

                    Case "&lt;"
                        dText = "<"

                    Case "&le;"
                        dText = "≤"

                    Case "&ge;"
                        dText = "≥"

                    Case "&gt;"
                        dText = ">"

                    Case "&plusmn;"
                        dText = "±"

                    Case "&micro;"
                        dText = "µ"

                    Case "&und;"
                        dText = "_"

                    Case "&amp;"
                        dText = "&"

                    Case "&circ;"
                        dText = "^"

                    Case "&alpha;"
                        dText = "α"

                    Case "&Alpha;"
                        dText = "Α"

                    Case "&beta;"
                        dText = "β"

                    Case "&Beta;"
                        dText = "Β"

                    Case "&gamma;"
                        dText = "γ"

                    Case "&Gamma;"
                        dText = "Γ"

                    Case "&delta;"
                        dText = "δ"

                    Case "&Delta;"
                        dText = "Δ"

                    Case "&epsilon;"
                        dText = "ε"

                    Case "&Epsilon;"
                        dText = "Ε"

                    Case "&zeta;"
                        dText = "ζ"

                    Case "&Zeta;"
                        dText = "Ζ"

                    Case "&eta;"
                        dText = "η"

                    Case "&Eta;"
                        dText = "Η"

                    Case "&theta;"
                        dText = "θ"

                    Case "&Theta;"
                        dText = "Θ"

                    Case "&iota;"
                        dText = "ι"

                    Case "&Iota;"
                        dText = "Ι"

                    Case "&kappa;"
                        dText = "κ"

                    Case "&Kappa;"
                        dText = "Κ"

                    Case "&lambda;"
                        dText = "λ"

                    Case "&Lambda;"
                        dText = "Λ"

                    Case "&mu;"
                        dText = "μ"

                    Case "&Mu;"
                        dText = "Μ"

                    Case "&nu;"
                        dText = "ν"

                    Case "&Nu;"
                        dText = "Ν"

                    Case "&xi;"
                        dText = "ξ"

                    Case "&Xi;"
                        dText = "Ξ"

                    Case "&omicron;"
                        dText = "ο"

                    Case "&Omicron;"
                        dText = "Ο"

                    Case "&pi;"
                        dText = "π"

                    Case "&Pi;"
                        dText = "Π"

                    Case "&rho;"
                        dText = "ρ"

                    Case "&Rho;"
                        dText = "Ρ"

                    Case "&sigmaf;"
                        dText = "ς"

                    Case "&sigma;"
                        dText = "σ"

                    Case "&Sigma;"
                        dText = "Σ"

                    Case "&tau;"
                        dText = "τ"

                    Case "&Tau;"
                        dText = "Τ"

                    Case "&upsilon;"
                        dText = "υ"

                    Case "&Upsilon;"
                        dText = "Υ"

                    Case "&phi;"
                        dText = "ϕ"

                    Case "&Phi;"
                        dText = "Φ"

                    Case "&chi;"
                        dText = "χ"

                    Case "&Chi;"
                        dText = "Χ"

                    Case "&psi;"
                        dText = "ψ"

                    Case "&Psi;"
                        dText = "Ψ"

                    Case "&omega;"
                        dText = "ω"

                    Case "&Omega;"
                        dText = "Ω"

                    Case "&frasl;"
                        dText = "⁄"

                    Case Else

                End Select

                Return dText
            End Function

            ''' <summary>
            ''' Plain string replacement, so fences at any depth become ( and ) items in one step.
            ''' </summary>
            Private Function ProcessFenced(inXML As String) As String
                inXML = inXML.Replace("<mfenced>", "<mi>(</mi>")
                inXML = inXML.Replace("</mfenced>", "<mi>)</mi>")

                Return inXML
            End Function

            ''' <summary>
            ''' Builds this node's draw objects from its element name and its children's Equation
            ''' values. Names not handled here, including plain text, produce nothing.
            ''' </summary>
            Private Sub ParseToRenderer()
                Select Case mElement
                    ' Rows and the root append each child's object in order; the result later
                    ' draws left to right in one row.
                    Case "<mrow>", "<math>"
                        Dim wCount As Integer = mContent.Count - 1
                        For i As Integer = 0 To wCount
                            mEquation.Add(mContent.Item(i).Equation)
                        Next

                    ' A fenced element becomes a row marked as a parenthesis container. The first
                    ' child starts the row and the rest are appended.
                    Case "<mfenced>"

                        If mContent.Count = 0 Then Exit Sub
                        Dim wEquation As New cReportDrawEquation(mContent(0).Equation)
                        wEquation.Container = EnumEquationContainer.Parenthesis

                        For i As Integer = 1 To mContent.Count - 1
                            wEquation.Add(mContent(i).Equation)
                        Next

                        mEquation.Add(wEquation)

                    ' The first child becomes the content of a row drawn with a square-root sign.
                    Case "<msqrt>"

                        If mContent.Count = 0 Then Exit Sub

                        Dim wEquation As New cReportDrawEquation(mContent(0).Equation)
                        wEquation.Container = EnumEquationContainer.SquareRoot

                        mEquation.Add(wEquation)

                    ' Takes the first two children as numerator and denominator.
                    Case "<mfrac>"

                        If mContent.Count = 0 Then Exit Sub

                        Dim wEquation As New cReportDrawEquationFraction(mContent(0).Equation, mContent(1).Equation)
                        mEquation.Add(wEquation)

                    ' Superscripts. A base that is a single item is reused so the exponent
                    ' attaches to it directly; any other base is wrapped in a new item carrying
                    ' the exponent.
                    Case "<msup>"
                        If mContent.Count = 0 Then Exit Sub

                        If TypeOf mContent(0).Equation Is cReportDrawEquationItem Then
                            Dim wEquationItem As cReportDrawEquationItem = TryCast(mContent(0).Equation, cReportDrawEquationItem)

                            If wEquationItem Is Nothing Then Exit Sub

                            Dim wFracItem As cReportDrawEquationItem = Nothing

                            ' Base is an opening bracket. Because fences became text items, the
                            ' children are (, the group's parts, ), then the exponent. The loop
                            ' rebuilds the group so the exponent lands on the whole group: plain
                            ' items are joined into one text, so (a+b)^2 becomes a single item
                            ' (a+b) with exponent 2. A fraction inside makes the ( item and the
                            ' fraction separate entries and puts the exponent on the closing )
                            ' instead.
                            If wEquationItem.Text = "(" Then

                                Dim wDecompose As Boolean
                                Dim wFence As Boolean
                                Dim i As Integer
                                For i = 1 To mContent.Count - 2
                                    wFracItem = TryCast(mContent(i).Equation, cReportDrawEquationItem)

                                    If wFracItem Is Nothing Then

                                        Dim wFrac As cReportDrawEquationFraction = TryCast(mContent(i).Equation, cReportDrawEquationFraction)
                                        If Not wFrac Is Nothing Then

                                            Try
                                                Dim wItemFrac As New cReportDrawEquationFraction(wFrac.TopEquation, wFrac.BottomEquation)
                                                mEquation.Add(wEquationItem)
                                                mEquation.Add(wItemFrac)
                                                wDecompose = True
                                            Catch ex As Exception

                                            End Try

                                        End If
                                    Else
                                        ' A row child makes the bracket and that child separate
                                        ' entries. From then on nothing more is joined into the
                                        ' bracket's text, and the exponent goes on the last item
                                        ' examined.
                                        If mContent(i).Element = "<mrow>" Then
                                            wFence = True
                                            mEquation.Add(wEquationItem)
                                            mEquation.Add(wFracItem)
                                        End If

                                        If wFracItem.Text = ")" Then
                                            If wDecompose Or wFence Then
                                                Exit For
                                            Else
                                                wEquationItem.Text += wFracItem.Text
                                                Exit For
                                            End If
                                        End If

                                        If wFence = False Then
                                            wEquationItem.Text += wFracItem.Text

                                        End If
                                    End If

                                Next

                                ' Continues from where the first loop stopped, joining further
                                ' text items up to the closing bracket. When the first loop
                                ' already ended on ), this loop exits at once.
                                For i = i To mContent.Count - 1
                                    wFracItem = TryCast(mContent(i).Equation, cReportDrawEquationItem)

                                    If Not wFracItem Is Nothing Then
                                        If wFracItem.Text = ")" Then
                                            Exit For
                                        Else
                                            wEquationItem.Text += wFracItem.Text
                                        End If
                                    End If

                                Next

                                ' The exponent, taken as the last child, goes on the closing item
                                ' in the split cases and on the joined bracket item otherwise.
                                If wDecompose Then
                                    wFracItem.SuperScriptItem = mContent(mContent.Count - 1).Equation
                                    mEquation.Add(wFracItem)
                                Else
                                    If Not wFence Then
                                        wEquationItem.SuperScriptItem = mContent(mContent.Count - 1).Equation
                                        mEquation.Add(wEquationItem)
                                    Else
                                        wFracItem.SuperScriptItem = mContent(mContent.Count - 1).Equation
                                        mEquation.Add(wFracItem)
                                    End If
                                End If
                            Else
                                ' A base with no script yet takes the exponent directly. A base
                                ' that already has a superscript string or item is wrapped
                                ' instead, so the new exponent applies to the scripted base as a
                                ' whole. A Nothing string compares equal to "" in Visual Basic, so
                                ' items built without a superscript qualify.
                                If wEquationItem.SuperScript = "" And wEquationItem.SuperScriptItem Is Nothing Then
                                    wEquationItem.SuperScriptItem = mContent(1).Equation
                                    mEquation.Add(wEquationItem)
                                Else
                                    Dim wScriptItem As New cReportDrawEquationItem(mContent(0).Equation, mContent(1).Equation, Nothing)
                                    mEquation.Add(wScriptItem)
                                End If
                            End If
                        Else
                            Dim wScriptItem As New cReportDrawEquationItem(mContent(0).Equation, mContent(1).Equation, Nothing)
                            mEquation.Add(wScriptItem)
                        End If

                    ' Same approach as msup without the bracket handling: attach the subscript to
                    ' a bare item, otherwise wrap the base in a new item that carries it.
                    Case "<msub>"
                        If mContent.Count = 0 Then Exit Sub
                        If TypeOf mContent(0).Equation Is cReportDrawEquationItem Then
                            Dim wEquationItem As cReportDrawEquationItem = TryCast(mContent(0).Equation, cReportDrawEquationItem)

                            If wEquationItem Is Nothing Then Exit Sub

                            If (wEquationItem.Subscript = "" Or wEquationItem.Subscript Is Nothing) And wEquationItem.SubScriptItem Is Nothing Then
                                wEquationItem.SubScriptItem = mContent(1).Equation
                                mEquation.Add(wEquationItem)
                            Else
                                Dim wScriptItem As New cReportDrawEquationItem(mContent(0).Equation, Nothing, mContent(1).Equation)
                                mEquation.Add(wScriptItem)
                            End If
                        Else
                            Dim wScriptItem As New cReportDrawEquationItem(mContent(0).Equation, Nothing, mContent(1).Equation)
                            mEquation.Add(wScriptItem)
                        End If

                    ' Token elements draw their single child: its text as a plain item or, when
                    ' the child is itself markup, its draw object wrapped in an item.
                    Case "<mi>", "<mn>", "<mo>"
                        If mContent.Count = 0 Then Exit Sub
                        ' The child is text when it does not start with '<', or when it is the
                        ' lone '<' made from &lt;.
                        If mContent(0).Element(0) <> "<" Or (mContent(0).Element(0) = "<" And mContent(0).Element.Length = 1) Then
                            Dim wEquationItem As New cReportDrawEquationItem(mContent(0).Element, Nothing, Nothing)
                            mEquation.Add(wEquationItem)
                        Else
                            Dim wEquationItem As New cReportDrawEquationItem(mContent(0).Equation, Nothing, Nothing)
                            mEquation.Add(wEquationItem)
                        End If
                End Select
            End Sub

            ''' <summary>
            ''' Splits markup into tokens, each a whole tag or the text up to the next tag. It stops
            ''' early on an empty token, which GetFirstElement returns when a '&lt;' has no closing
            ''' '&gt;'.
            ''' </summary>
            Private Sub ParseToList(inElement As String)
                inElement = inElement.Trim
                Dim wElement As String
                Do
                    wElement = GetFirstElement(inElement)
                    If wElement = "" Then Exit Do
                    mList.Add(wElement)
                    inElement = inElement.Remove(0, wElement.Length)
                Loop While inElement.Length <> 0
            End Sub

            ''' <summary>
            ''' Takes token 0 as this node's name. If that is a tag with a matching close, both are
            ''' removed and the remaining tokens are grouped into children, each running from a
            ''' start tag through its matching close. For &lt;msup&gt;, &lt;mi&gt;, x, &lt;/mi&gt;,
            ''' &lt;mn&gt;, 2, &lt;/mn&gt;, &lt;/msup&gt; the name is &lt;msup&gt; and the children
            ''' are &lt;mi&gt;x&lt;/mi&gt; and &lt;mn&gt;2&lt;/mn&gt;.
            ''' </summary>
            Private Sub ParseContent()

                Dim wEndIdx As Integer

                ' Entity names such as &alpha; are turned into their characters here, when a text
                ' run becomes this element's name. Unknown names are kept as typed.
                mElement = ProcessGreekCharacters(mList(0))


                wEndIdx = GetClosingElement(0, mElement)

                ' Text nodes, and tags with no matching close, keep their name and get no
                ' children.
                If mElement.IndexOf("<") = 0 AndAlso wEndIdx <> -1 Then
                    mList.RemoveAt(wEndIdx)
                    mList.RemoveAt(0)

                    Do Until mList.Count = 0
                        Dim wStr As New System.Text.StringBuilder
                        Dim wElement As String
                        wElement = mList(0)
                        wEndIdx = GetClosingElement(0, wElement)

                        ' A token with no matching close is text or a stray tag. Blank text ends
                        ' the scan. Otherwise the token becomes the last child and the method
                        ' returns, leaving any later tokens unparsed.
                        If wEndIdx = -1 Then
                            If wElement.Trim = "" Then
                                Exit Do
                            Else
                                mContent.Add(New cMathElement(wElement))
                                Exit Sub
                            End If
                        Else
                            ' Joins the child's tokens back into markup for the child node to
                            ' re-parse, then drops them so the next child starts at index 0.
                            For i As Integer = 0 To wEndIdx
                                wStr.Append(mList(i))
                            Next

                            mContent.Add(New cMathElement(wStr.ToString))

                            For i As Integer = 0 To wEndIdx
                                mList.RemoveAt(0)
                            Next
                        End If

                    Loop
                End If

            End Sub


            ''' <summary>
            ''' Returns the leading tag including its '&gt;', or the leading text up to the next
            ''' '&lt;', or the whole string when no '&lt;' follows. Empty input gives an empty
            ''' result.
            ''' </summary>
            Private Function GetFirstElement(dXML As String) As String
                Dim wInt As Integer

                If dXML.Length = 0 Then Return ""

                Try
                    If dXML(0) = "<" Then
                        wInt = dXML.IndexOf(">")
                        Return dXML.Substring(0, wInt + 1)
                    Else
                        wInt = dXML.IndexOf("<")
                        If wInt = -1 Then
                            Return dXML
                        Else
                            Return dXML.Substring(0, wInt)
                        End If
                    End If
                Catch ex As Exception
                    Return dXML
                End Try

            End Function

            ''' <summary>
            ''' Finds the close tag matching the tag at the given index. The close name is made by
            ''' putting '/' after the first character, so &lt;mi&gt; looks for &lt;/mi&gt;. Each
            ''' equal start tag adds one and each close subtracts one; the first close that brings
            ''' the count to zero or below is returned. For &lt;mrow&gt;, &lt;mrow&gt;,
            ''' &lt;/mrow&gt;, &lt;/mrow&gt; from index 0 the result is 3. -1 means no match.
            ''' </summary>
            Private Function GetClosingElement(dElementIndex As Integer, dElement As String) As Integer
                Dim wCount As Integer = 0
                Dim wElement As String
                wElement = "</" & dElement.Substring(1, dElement.Length - 1)

                ' A one-character element gives just '</'. This is how a bare '<' made from &lt;
                ' stays text instead of being read as a tag.
                If wElement = "</" Then Return -1

                For i As Integer = dElementIndex To mList.Count - 1
                    If mList(i) = dElement Then
                        wCount += 1
                    ElseIf mList(i) = wElement Then
                        wCount -= 1
                        If wCount <= 0 Then Return i
                    End If
                Next

                Return -1
            End Function

#Region " Read Only Properties "
            Public ReadOnly Property Element As String
                Get
                    Return mElement
                End Get
            End Property

            Public ReadOnly Property Content As List(Of cMathElement)
                Get
                    Return mContent
                End Get
            End Property

            ''' <summary>
            ''' A single draw object stands for itself, while several are wrapped in a new row and
            ''' none give an empty row. The row is built fresh on each read.
            ''' </summary>
            Public ReadOnly Property Equation As cReportDrawEquationBase
                Get
                    Dim wEquation As cReportDrawEquation


                    If mEquation.Count = 1 Then
                        Return mEquation(0)
                    End If

                    wEquation = New cReportDrawEquation

                    For Each wEq As cReportDrawEquationBase In mEquation
                        wEquation.Add(wEq)
                    Next

                    Return wEquation
                End Get
            End Property
#End Region
        End Class

        ''' <summary>
        ''' Turns the typed formula into a tag string in four steps. ToList splits it into tokens,
        ''' and ProcessOperands maps each token to a tag or keeps it as an operator.
        ''' ProcessSpecialChars wraps the operands around ^, _, / and sqrt in msup, msub, mfrac and
        ''' msqrt tags, and RemoveSpecialChars drops the placeholders. ( and ) become fence tags
        ''' while &lt; and &gt; become row tags, so &lt; &gt; groups operands without showing
        ''' brackets.
        ''' </summary>
        Private Class cReportEquationConverter
            Private mResult As New System.Text.StringBuilder
            Private mEquation As String
            Private mList As New List(Of String)
            Private mCloseTag As String
            Private mOnFence As Boolean

            Public Sub New(inEquation As String)
                mEquation = inEquation

                ToList()

                ' A blank formula leaves the list empty. The later steps read mList(0) without
                ' checking, so they are skipped in that case.
                If mList.Count > 0 Then
                    ProcessEquation()
                    RemoveSpecialChars()
                End If
            End Sub

            ''' <summary>
            ''' Scans the characters once. Digits, '.' and ',' extend a number run and letters
            ''' extend a text run; both share one buffer, so a mixed run such as x2 or 2x stays one
            ''' token. '&amp;' starts an entity that collects letters until ';'. Any other character
            ''' closes the pending run and becomes a token itself, except spaces and tabs, which
            ''' only separate. For a+b^2 the tokens are a, +, b, ^, 2.
            ''' </summary>
            Private Sub ToList()
                Dim wString As String = ""
                Dim wIsNumber As Boolean
                Dim wIsText As Boolean
                Dim wOnAmp As Boolean

                For i As Integer = 0 To mEquation.Length - 1

                    If IsNumeric(mEquation.Chars(i)) OrElse mEquation.Chars(i) = "." OrElse mEquation.Chars(i) = "," Then
                        wString &= mEquation.Chars(i)
                        wIsNumber = True
                        'Number detected
                    ElseIf mEquation.Chars(i) = "&" Then

                        ' Entering an entity first flushes any run before it; the '&' starts the
                        ' new buffer.
                        If wIsNumber Or wIsText Then
                            wIsNumber = False
                            wIsText = False
                            mList.Add(wString)
                        End If

                        wString = mEquation.Chars(i)
                        wOnAmp = True

                    ElseIf wOnAmp = True AndAlso (((mEquation.Chars(i) >= "A" And mEquation.Chars(i) <= "Z")) OrElse ((mEquation.Chars(i) >= "a" And mEquation.Chars(i) <= "z"))) Then

                        wString &= mEquation.Chars(i)

                    ElseIf mEquation.Chars(i) = ";" Then
                        ' ';' ends an entity. Outside an entity it joins whatever run is pending,
                        ' or stands alone as a token.
                        wString &= mEquation.Chars(i)
                        wOnAmp = False
                    Else

                        If (((mEquation.Chars(i) >= "A" And mEquation.Chars(i) <= "Z")) OrElse ((mEquation.Chars(i) >= "a" And mEquation.Chars(i) <= "z"))) Then
                            wString &= mEquation.Chars(i)
                            wIsText = True
                        Else 'Detected character, add text or number to list

                            If wIsNumber Then
                                mList.Add(wString)
                                wIsNumber = False
                            ElseIf wIsText Then
                                mList.Add(wString)
                                wIsText = False
                            ElseIf wOnAmp Then
                                mList.Add(wString)
                                wOnAmp = False
                            End If

                            wString = mEquation.Chars(i)

                        End If
                    End If

                    ' With no run or entity open, the character just handled is emitted now, with
                    ' blanks dropped. An open run is emitted at the last character instead, since
                    ' nothing later would close it.
                    If wIsNumber = False And wIsText = False And wOnAmp = False Then
                        If wString <> " " And wString <> vbTab Then
                            mList.Add(wString)
                        End If
                        wString = ""
                    ElseIf i = mEquation.Length - 1 Then
                        mList.Add(wString)
                    End If
                Next
            End Sub

            ''' <summary>
            ''' Maps every token first so the later search sees tags. After a successful wrap the
            ''' second pass revisits the same index, because inserting the opening tag shifts the
            ''' list right. The operator itself was replaced by {x}, so each operator is wrapped at
            ''' most once.
            ''' </summary>
            Private Sub ProcessEquation()
                Dim i As Integer
                For i = 0 To mList.Count - 1
                    mList(i) = ProcessOperands(mList(i), i)
                Next

                i = 0
                Do
                    If ProcessSpecialChars(mList(i), i) = True Then
                        i -= 1
                    End If
                    i += 1
                Loop While i <= mList.Count - 1
            End Sub

            ''' <summary>
            ''' Deletes the {x} placeholders and any [ or ] tokens, so typed square brackets never
            ''' reach the output. After each removal the index steps back so the element that slid
            ''' into place is checked.
            ''' </summary>
            Private Sub RemoveSpecialChars()
                Dim i As Integer
                Do
                    If mList(i) = "{x}" Or mList(i) = "[" Or mList(i) = "]" Then
                        mList.RemoveAt(i)
                        i -= 1
                    End If
                    i += 1
                Loop While i <= mList.Count - 1
            End Sub

            ''' <summary>
            ''' Numbers and the operators + - * = ± become &lt;mn&gt; items. ( ) become fence tags
            ''' and &lt; &gt; row tags. ^, _ and / are kept raw for ProcessSpecialChars, as is sqrt,
            ''' but only in lower case; Sqrt or SQRT become &lt;mi&gt; text. A bare &amp; is
            ''' dropped. Every other token becomes an &lt;mi&gt; item, entities included; their
            ''' names are decoded later in cMathElement.
            ''' </summary>
            Private Function ProcessOperands(inString As String, inIndex As Integer) As String
                Dim wBase As String

                If IsNumeric(inString) Then
                    wBase = String.Format("<mn>{0}</mn>", inString) 'Format string to denote number
                ElseIf inString = "+" Or inString = "-" Or inString = "*" Or inString = "=" Or inString = "±" Then
                    wBase = String.Format("<mn>{0}</mn>", inString) 'Format string to denote number
                ElseIf inString = "(" Then
                    wBase = "<mfenced>"
                ElseIf inString = ")" Then
                    wBase = "</mfenced>"
                ElseIf inString = "<" Then
                    wBase = "<mrow>"
                ElseIf inString = ">" Then
                    wBase = "</mrow>"
                ElseIf ((inString >= "A" And inString <= "Z") OrElse (inString >= "a" And inString <= "z")) And inString.ToLower <> "sqrt" Then 'else if text string
                    wBase = String.Format("<mi>{0}</mi>", inString)  'Format string to denote text
                Else
                    ' Substring(0) is the whole token, so only a bare & token, one not followed by
                    ' an entity name, is dropped.
                    If inString.Substring(0) = "&" Then
                        wBase = ""
                    ElseIf inString = "sqrt" OrElse inString = "cbrt" OrElse inString = "/" Or inString = "^" Or inString = "_" Then 'Command found
                        wBase = inString
                    Else
                        wBase = String.Format("<mi>{0}</mi>", inString)  'Format string to denote text
                    End If
                End If
                Return wBase  'Return base with or without formating

            End Function

            ''' <summary>
            ''' For ^, _ and /, inserts the opening tag before the left operand, replaces the
            ''' operator with {x} and closes after the right operand. sqrt itself becomes the
            ''' opening tag and is closed after its operand. Returns True when the list changed, so
            ''' the caller re-examines the index. An operator with no left operand, or sqrt with
            ''' nothing after it, is left as it is.
            ''' </summary>
            Private Function ProcessSpecialChars(inString As String, inIndex As Integer) As Boolean
                Dim wIndex As Integer
                If inString = "^" Then
                    wIndex = SearchBackward(inIndex)
                    If wIndex <> -1 Then   'Add tags if new index is valid
                        mList.Insert(wIndex, "<msup>") 'To mElement, insert opening tag
                        ' inIndex + 1 because the insertion moved the operator one place right.
                        mList(inIndex + 1) = "{x}"
                    Else
                        Return False
                    End If
                    wIndex = SearchForward(inIndex + 1)
                    If wIndex <> -1 Then
                        mList.Insert(wIndex + 1, "</msup>") 'To mElement, insert closing tag
                    End If
                    Return True
                ElseIf inString = "_" Then
                    wIndex = SearchBackward(inIndex)
                    If wIndex <> -1 Then   'Add tags if new index is valid
                        mList.Insert(wIndex, "<msub>") 'To mElement, insert opening tag
                        mList(inIndex + 1) = "{x}"
                    Else
                        Return False
                    End If
                    wIndex = SearchForward(inIndex + 1)
                    If wIndex <> -1 Then
                        mList.Insert(wIndex + 1, "</msub>") 'To mElement, insert closing tag
                    End If
                    Return True
                ElseIf inString = "/" Then
                    wIndex = SearchBackward(inIndex)
                    If wIndex <> -1 Then   'Add tags if new index is valid
                        mList.Insert(wIndex, "<mfrac>") 'To mElement, insert opening tag
                        mList(inIndex + 1) = "{x}"
                    Else
                        Return False
                    End If
                    wIndex = SearchForward(inIndex + 1)
                    If wIndex <> -1 Then
                        mList.Insert(wIndex + 1, "</mfrac>") 'To mElement, insert closing tag
                    End If
                    Return True
                ElseIf inString.ToLower = "sqrt" Then
                    wIndex = SearchForward(inIndex)
                    If wIndex <> -1 Then   'Add tags if new index is valid
                        mList.Item(inIndex) = "<msqrt>" 'To mElement, insert opening tag
                        mList.Insert(wIndex + 1, "</msqrt>") 'To mElement, insert closing tag
                    Else
                        Return False
                    End If
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Finds where the left operand starts. This is the previous token itself, unless that
            ''' token closes a fence or row; then it is the matching opener, found by counting
            ''' nested closes and opens. For &lt;mfenced&gt;, &lt;mi&gt;a&lt;/mi&gt;,
            ''' &lt;/mfenced&gt;, ^ the result is 0. Only fence and row tags are treated as groups.
            ''' -1 when nothing precedes.
            ''' </summary>
            Private Function SearchBackward(dElementIndex As Integer) As Integer
                Dim wCount As Integer = 0
                For i As Integer = dElementIndex - 1 To 0 Step -1
                    If i = dElementIndex - 1 And (mList(i) <> "</mfenced>" And mList(i) <> "</mrow>") Then Return i 'If closing tag is found before an opening tag, then first fence is also last fence
                    If mList(i) = "</mfenced>" Or mList(i) = "</mrow>" Then 'If closing element is detected increase count by one
                        wCount += 1
                    ElseIf mList(i) = "<mfenced>" Or mList(i) = "<mrow>" Then 'If opening element is detected reduce count by one
                        wCount -= 1
                        If wCount <= 0 Then Return i 'If first mElement is reached, then return index
                    End If
                Next
                Return -1
            End Function

            ''' <summary>
            ''' Mirror of SearchBackward: the next token, or the close matching a fence or row that
            ''' opens right after. For ^, &lt;mrow&gt;, &lt;mi&gt;a&lt;/mi&gt;, &lt;/mrow&gt;,
            ''' searching from the ^ gives the &lt;/mrow&gt; index, 3.
            ''' </summary>
            Private Function SearchForward(dElementIndex As Integer) As Integer
                Dim wCount As Integer = 0
                For i As Integer = dElementIndex + 1 To mList.Count - 1
                    If i = dElementIndex + 1 And (mList(i) <> "<mfenced>" And mList(i) <> "<mrow>") Then Return i 'If opening tag is found before a closing tag, then first fence is also last fence
                    If mList(i) = "<mfenced>" Or mList(i) = "<mrow>" Then 'If opening mElement is detected increase count by one
                        wCount += 1
                    ElseIf mList(i) = "</mfenced>" Or mList(i) = "</mrow>" Then 'If closing mElement is detected reduce count by one
                        wCount -= 1
                        If wCount <= 0 Then Return i  'If last mElement is reached, then return index
                    End If
                Next
                Return -1
            End Function
#Region " Read Only Properties "
            ''' <summary>
            ''' Joins the tokens with line breaks inside a &lt;math&gt; wrapper. MathXML exposes
            ''' this form, and cReportEquationParser removes the breaks again before parsing.
            ''' </summary>
            Public ReadOnly Property XML As String
                Get
                    Dim wXML As New System.Text.StringBuilder
                    For Each wElement As String In mList
                        wXML.Append(wElement & vbCrLf)
                    Next

                    Return "<math>" & vbCrLf & wXML.ToString & "</math>"
                End Get
            End Property
#End Region

        End Class

        ''' <summary>
        ''' Mutable X/Y pair in projected units used for layout. Because it is a class, assigning
        ''' one Location to another shares the object, so a change made through one name is seen
        ''' through the other.
        ''' </summary>
        Private Class Point2S
            Public X As Double
            Public Y As Double

            Public Sub New()

            End Sub

            Public Sub New(inX As Double, inY As Double)
                X = inX
                Y = inY
            End Sub
        End Class

        ''' <summary>
        ''' Container kinds for rows; of these only SquareRoot changes measuring or drawing in
        ''' cReportDrawEquation.
        ''' </summary>
        Private Enum EnumEquationContainer
            None
            Parenthesis
            Bracket
            CurlyBracket
            SquareRoot
        End Enum

        ''' <summary>
        ''' Common base of all draw objects. Each keeps its own Location, text and script styles,
        ''' Line, WorkingLine and ParenthesisHeight, and reports Width and Height in projected
        ''' units. Subclasses override measuring and drawing. Script ratios are Shared across every
        ''' object in every box. Callers measure before drawing, because Draw2D reads sizes stored
        ''' by MeasureString.
        ''' </summary>
        Private Class cReportDrawEquationBase
            Private _Location As Point2S
            Private _ScriptProperty As sTextProperties
            Private _TextProperty As sTextProperties
            Private Shared _ScriptSizeRatio As Double
            Private Shared _SubScriptPosition As Double
            Private Shared _SuperScriptPosition As Double
            ''' <summary>
            ''' Number of stacked text lines the object spans: 1 for plain items, top plus bottom
            ''' for fractions, the largest child for rows.
            ''' </summary>
            Private _Line As Integer
            ''' <summary>
            ''' Line value handed down by the enclosing row or fraction while drawing.
            ''' </summary>
            Private _WorkingLine As Integer
            ''' <summary>
            ''' Multiplier for bracket font size, starting at 1. A bracket around a two-line
            ''' fraction gets 2 and is drawn at twice the size.
            ''' </summary>
            Private _ParenthesisHeight As Integer

            ''' <summary>
            ''' Sets the script defaults once, before any member of the class is first used.
            ''' </summary>
            Shared Sub New()
                _ScriptSizeRatio = 0.5
                _SubScriptPosition = 0.9
                _SuperScriptPosition = 0.1
            End Sub

            Public Sub New()
                Location = New Point2S
                ParenthesisHeight = 1
                Location = New Point2S
            End Sub

            Public Sub New(inX As Double, inY As Double)
                Location = New Point2S
                ParenthesisHeight = 1
                'Initiate the location from input parameters
                Location = New Point2S(inX, inY)
            End Sub

            ''' <summary>
            ''' Overridable so subclasses can expose the same stored point; the value is a shared
            ''' Point2S object, not a copy.
            ''' </summary>
            Public Overridable Property Location() As Point2S
                Get
                    Return _Location
                End Get
                Set(value As Point2S)
                    _Location = value
                End Set
            End Property

            ''' <summary>
            ''' Smaller style used for scripts; items rebuild it whenever their TextProperty is
            ''' assigned.
            ''' </summary>
            Public Property ScriptProperty() As sTextProperties
                Get
                    Return _ScriptProperty
                End Get
                Set(value As sTextProperties)
                    _ScriptProperty = value
                End Set
            End Property

            Public Overridable Property TextProperty() As sTextProperties
                Get
                    Return _TextProperty
                End Get
                Set(value As sTextProperties)
                    _TextProperty = value
                End Set
            End Property

            Public Shared Property ScriptSizeRatio() As Double
                Get
                    Return _ScriptSizeRatio
                End Get
                Set(value As Double)
                    _ScriptSizeRatio = value
                End Set
            End Property

            Public Shared Property SubScriptPosition() As Double
                Get
                    Return _SubScriptPosition
                End Get
                Set(value As Double)
                    _SubScriptPosition = value
                End Set
            End Property

            Public Shared Property SuperScriptPosition() As Double
                Get
                    Return _SuperScriptPosition
                End Get
                Set(value As Double)
                    _SuperScriptPosition = value
                End Set
            End Property

            Public Overridable Property Line() As Integer
                Get
                    Return _Line
                End Get
                Set(value As Integer)
                    _Line = value
                End Set
            End Property

            Public Overridable Property WorkingLine() As Integer
                Get
                    Return _WorkingLine
                End Get
                Set(value As Integer)
                    _WorkingLine = value
                End Set
            End Property

            Public Overridable Property ParenthesisHeight() As Integer
                Get
                    Return _ParenthesisHeight
                End Get
                Set(value As Integer)
                    _ParenthesisHeight = value
                End Set
            End Property

#Region " Public Functions "
            ''' <summary>
            ''' Plain objects span one line; containers override this to combine their children.
            ''' </summary>
            Public Overridable Sub ComputeNumberofLines()
                Line = 1
            End Sub

            ''' <summary>
            ''' Stacked line count used when sizing brackets. It differs from Line for collections,
            ''' which add their children up instead of taking the largest.
            ''' </summary>
            Public Overridable Function GetNumberOfLines() As Integer
                Return 1
            End Function

            ''' <summary>
            ''' Zero here; each subclass returns the width stored by its last MeasureString or
            ''' Draw2D.
            ''' </summary>
            Public Overridable ReadOnly Property Width As Single
                Get
                    Return 0
                End Get
            End Property

            Public Overridable ReadOnly Property Height As Single
                Get
                    Return 0
                End Get
            End Property

            Public Overridable Sub Draw2D(inPaper As Graphics, inViewer As cGraphicViewerGDI)

            End Sub

            Public Overridable Sub MeasureString(inPaper As Graphics, inViewer As cGraphicViewerGDI)

            End Sub

            Public Overridable Sub ComputeParenthesisHeight()

            End Sub

#End Region

            ''' <summary>
            ''' Measures in device units with the same font drawing uses, then converts to projected
            ''' units as absolute values, so the sign of the viewer's Y conversion does not matter.
            ''' The width is then narrowed to tighten spacing: brackets and + - by 0.7, the fraction
            ''' slash by 0.68, other single characters by 0.9 and two-character text by 0.95;
            ''' numbers keep their width. An x measuring 10 becomes 9. Any error gives an empty
            ''' size.
            ''' </summary>
            Protected Function MeasureStringExact(inPaper As Graphics, inViewer As cGraphicViewerGDI, inText As String, inTextProperty As sTextProperties) As SizeF
                Try
                    Dim wSize As New Size(Int32.MaxValue, Int32.MaxValue)
                    Dim wResult As SizeF
                    Using wMeasureFont As Font = GetFont(inPaper, inViewer, inTextProperty, inText)
                        wResult = inPaper.MeasureString(inText, wMeasureFont)
                    End Using

                    'Convert to projected value
                    wResult = New SizeF(Math.Abs(inViewer.DeviceToProjectedW(wResult.Width)), Math.Abs(inViewer.DeviceToProjectedH(wResult.Height)))

                    If Not IsNumeric(inText) Then
                        Select Case inText
                            Case "[", "{", "(", "]", "}", ")"
                                wResult.Width *= 0.7
                            Case "+", "-"
                                wResult.Width *= 0.7
                            Case "⁄"
                                wResult.Width *= 0.68
                            Case Else
                                If inText.Length = 1 Then
                                    wResult.Width *= 0.9
                                ElseIf inText.Length = 2 Then
                                    wResult.Width *= 0.95
                                End If
                        End Select
                    End If

                    Return wResult
                Catch ex As Exception
                    Return New Size
                End Try
            End Function

            ''' <summary>
            ''' Builds a fresh font for one piece of text. Bold properties win; otherwise the text
            ''' is italic, except sin, cos, tan, asin, acos and atan in any case, and brackets,
            ''' which stay upright. Numbers are italic too. The caller owns and must dispose the
            ''' result, while the font taken from the properties is disposed here. Errors give Arial
            ''' 12.
            ''' </summary>
            Protected Function GetFont(inPaper As Graphics, inViewer As cGraphicViewerGDI, inTextProperty As sTextProperties, inText As String) As System.Drawing.Font
                Try
                    Dim wOriginalFont As Font = inTextProperty.GetFont()
                    Dim wFont As Font
                    Dim wTreatItalic As Boolean = False
                    If IsNumeric(inText) Then
                        wTreatItalic = True
                    Else
                        If inText.Trim.ToLower <> "sin" AndAlso inText.Trim.ToLower <> "cos" AndAlso inText.Trim.ToLower <> "tan" AndAlso
                        inText.Trim.ToLower <> "asin" AndAlso inText.Trim.ToLower <> "acos" AndAlso inText.Trim.ToLower <> "atan" AndAlso
                        inText.Trim <> "{" AndAlso inText.Trim <> "}" AndAlso inText.Trim <> "(" AndAlso inText.Trim <> ")" AndAlso inText.Trim <> "[" AndAlso inText.Trim <> "]" Then
                            wTreatItalic = True
                        End If
                    End If

                    If wOriginalFont.Bold Then
                        wFont = New Font(wOriginalFont.Name, wOriginalFont.Size, FontStyle.Bold)
                    ElseIf wTreatItalic Then
                        wFont = New Font(wOriginalFont.Name, wOriginalFont.Size, FontStyle.Italic)
                    Else
                        wFont = New Font(wOriginalFont.Name, wOriginalFont.Size)
                    End If

                    wOriginalFont.Dispose()
                    Return wFont

                Catch ex As Exception
                    Return New Font("Arial", 12)
                End Try
            End Function

            ''' <summary>
            ''' Positions are offsets from the origin that the caller's transform placed. They are
            ''' therefore scaled with the width and height conversions instead of mapped as points.
            ''' Font and brush are disposed after drawing.
            ''' </summary>
            Protected Sub DrawString(inPaper As Graphics, inViewer As cGraphicViewerGDI, inText As String, inTextProperty As sTextProperties, inPoint As Point2S)

                Dim wPointF As PointF = New PointF(inViewer.ProjectedToDeviceW(inPoint.X), inViewer.ProjectedToDeviceH(inPoint.Y))
                Using wFont As Font = GetFont(inPaper, inViewer, inTextProperty, inText), wBrush As Brush = inTextProperty.GetBrush()
                    inPaper.DrawString(inText, wFont, wBrush, wPointF)
                End Using

            End Sub

            ''' <summary>
            ''' Draws, then returns the measured size with an extra 0.75 narrowing for parentheses,
            ''' the trig names and the dot. With the 0.7 already applied to brackets, a parenthesis
            ''' ends at 0.525 of its raw width. The Y offset is taken as an absolute device height.
            ''' </summary>
            Protected Function DrawAndMeasureString(inPaper As Graphics, inViewer As cGraphicViewerGDI, inText As String, inTextProperty As sTextProperties, inPoint As sPoint2D) As SizeF
                Dim wPointF As PointF = New PointF(inViewer.ProjectedToDeviceW(inPoint.X), Math.Abs(inViewer.ProjectedToDeviceH(inPoint.Y)))
                inPaper.DrawString(inText, GetFont(inPaper, inViewer, inTextProperty, inText), inTextProperty.GetBrush(), wPointF)

                Dim wSize As SizeF = MeasureStringExact(inPaper, inViewer, inText, inTextProperty)
                Select Case inText.ToLower
                    Case "("
                        wSize.Width *= 0.75
                    Case ")"
                        wSize.Width *= 0.75
                    Case "sin"
                        wSize.Width *= 0.75
                    Case "cos"
                        wSize.Width *= 0.75
                    Case "tan"
                        wSize.Width *= 0.75
                    Case "asin"
                        wSize.Width *= 0.75
                    Case "acos"
                        wSize.Width *= 0.75
                    Case "atan"
                        wSize.Width *= 0.75
                    Case "·"
                        wSize.Width *= 0.75
                End Select
                Return wSize
            End Function

            ''' <summary>
            ''' Draws the script string as a separate unrotated cTextBox, placed right after the
            ''' base (X plus the base width) and shifted in Y by a quarter of the script height.
            ''' </summary>
            Protected Sub DrawSuperscript(inPaper As Graphics, inViewer As cGraphicViewerGDI, inBase As String, inScript As String, inBaseProperty As sTextProperties, inScriptProperty As sTextProperties, inPoint As Point2S, dScriptSize As SizeF, dBaseSize As SizeF)
                Dim wPoint As New sPoint2D(inPoint.X + dBaseSize.Width, inPoint.Y + dScriptSize.Height * 0.25)

                Dim wTextBox As cTextBox
                wTextBox = New cTextBox(inScript, wPoint, 0, False)
                wTextBox.TextProperties = inScriptProperty
                wTextBox.Draw2D(inPaper, inViewer)

            End Sub

            ''' <summary>
            ''' Measures base and script itself, places the script as DrawSuperscript does, and
            ''' returns the script size. A base 12 wide with a script 4 high puts the script at X +
            ''' 12, Y + 1.
            ''' </summary>
            Protected Function DrawAndMeasureSuperscript(inPaper As Graphics, inViewer As cGraphicViewerGDI, inBase As String, inScript As String, inBaseProperty As sTextProperties, inScriptProperty As sTextProperties, inPoint As sPoint2D) As SizeF
                Dim wBaseSize = MeasureStringExact(inPaper, inViewer, inBase, inBaseProperty)
                Dim wScriptFont = GetFont(inPaper, inViewer, inScriptProperty, inScript)
                Dim wScriptSize = MeasureStringExact(inPaper, inViewer, inScript, inScriptProperty)

                Dim wPoint As New sPoint2D(inPoint.X + wBaseSize.Width, inPoint.Y + wScriptSize.Height * 0.25)

                Dim wTextBox = New cTextBox(inScript, wPoint, 0, False)
                wTextBox.TextProperties = inScriptProperty
                wTextBox.Draw2D(inPaper, inViewer)

                Return wScriptSize

            End Function

            ''' <summary>
            ''' Places the script right of the base and shifted in Y by the base height less 1.25
            ''' script heights. A base height of 10 and a script height of 4 give an offset of 5.
            ''' Returns the script size.
            ''' </summary>
            Protected Function DrawAndMeasureSubscript(inPaper As Graphics, inViewer As cGraphicViewerGDI, inBase As String, inScript As String, inBaseProperty As sTextProperties, inScriptProperty As sTextProperties, inPoint As sPoint2D) As SizeF
                Dim wBaseSize = MeasureStringExact(inPaper, inViewer, inBase, inBaseProperty)
                Dim wScriptFont = GetFont(inPaper, inViewer, inScriptProperty, inScript)
                Dim wScriptSize = MeasureStringExact(inPaper, inViewer, inScript, inScriptProperty)

                Dim wPoint As New sPoint2D(inPoint.X + wBaseSize.Width, inPoint.Y + (wBaseSize.Height - wScriptSize.Height * 1.25))

                Dim wTextBox = New cTextBox(inScript, wPoint, 0, False)
                wTextBox.TextProperties = inScriptProperty
                wTextBox.Draw2D(inPaper, inViewer)

                Return wScriptSize

            End Function
        End Class

        ''' <summary>
        ''' Top-level holder used as mEquation; ParseEquation adds one tree to it. Its children are
        ''' stacked at the same X, each offset from the last by the heights drawn so far. Its
        ''' reported height is the tallest child rather than the stack total.
        ''' </summary>
        Private Class cReportDrawEquationCollection
            Inherits cReportDrawEquationBase
            Protected pEquations As New List(Of cReportDrawEquationBase)
            Private pContainer As EnumEquationContainer = EnumEquationContainer.None

            Private pWidth As Single
            Private pHeight As Single

            Public Sub New()


            End Sub

            Public Sub New(inX As Double, inY As Double)
                MyBase.New(inX, inY)
                'Initiate the location from input parameters

            End Sub

            Public Property Container As EnumEquationContainer
                Get
                    Return pContainer
                End Get
                Set(value As EnumEquationContainer)
                    pContainer = value
                End Set
            End Property

            Public Overrides ReadOnly Property Width As Single
                Get
                    Return pWidth
                End Get
            End Property

            Public Overrides ReadOnly Property Height As Single
                Get
                    Return pHeight
                End Get
            End Property

            ''' <summary>
            ''' Passes the style down. Every node's setter passes it on, so setting it at the top
            ''' restyles the whole equation and lets items derive their script size.
            ''' </summary>
            Public Overrides Property TextProperty() As sTextProperties
                Get
                    Return MyBase.TextProperty
                End Get
                Set(value As sTextProperties)
                    MyBase.TextProperty = value
                    For Each wEquation As cReportDrawEquationBase In pEquations
                        wEquation.TextProperty = value
                    Next
                End Set
            End Property

            ''' <summary>
            ''' Line becomes the most lines of any child, after each child has worked out its own.
            ''' </summary>
            Public Overrides Sub ComputeNumberofLines()
                Line = 0
                For Each wEq As cReportDrawEquationBase In pEquations
                    wEq.ComputeNumberofLines()
                    If Line < wEq.Line Then Line = wEq.Line
                Next
            End Sub

            ''' <summary>
            ''' Adds up the children's stacked lines, unlike Line, which takes the largest.
            ''' </summary>
            Public Overrides Function GetNumberOfLines() As Integer
                Dim wResult As Integer = 0
                For Each wEq As cReportDrawEquationBase In pEquations
                    wResult += wEq.GetNumberOfLines()
                Next
                Return wResult
            End Function

            ''' <summary>
            ''' Three passes. First it measures every child and notes the tallest, then lets each
            ''' child size its brackets. Last it places and draws each child at this Location moved
            ''' by the heights drawn so far, re-measuring after drawing to record the final width.
            ''' Any error ends the draw silently.
            ''' </summary>
            Public Overrides Sub Draw2D(inPaper As Graphics, inViewer As cGraphicViewerGDI)
                Try
                    Dim wPosX As Single
                    Dim wMaxHeight As Single

                    For Each wEquation As cReportDrawEquationBase In pEquations
                        wEquation.MeasureString(inPaper, inViewer)
                        If wMaxHeight < wEquation.Height Then wMaxHeight = wEquation.Height
                    Next

                    For Each wEquation As cReportDrawEquationBase In pEquations
                        wEquation.ComputeParenthesisHeight()
                    Next

                    pHeight = 0
                    pWidth = 0
                    For Each wEquation As cReportDrawEquationBase In pEquations
                        wEquation.Location.X = Location.X
                        wEquation.Location.Y = Location.Y - pHeight
                        wEquation.Draw2D(inPaper, inViewer)
                        wEquation.MeasureString(inPaper, inViewer)
                        wPosX = wEquation.Width
                        pHeight += wEquation.Height
                        If pWidth < wPosX Then pWidth = wPosX
                    Next

                    ' The reported height is the tallest child from the first pass, replacing the
                    ' running total used for stacking.
                    pHeight = wMaxHeight

                Catch ex As Exception

                End Try
            End Sub

            ''' <summary>
            ''' Appends without copying; the same object may then be reached from elsewhere, as with
            ''' Duplicate.
            ''' </summary>
            Public Sub Add(dEquation As cReportDrawEquationBase)
                pEquations.Add(dEquation)
            End Sub

            Public Sub Clear()
                pEquations.Clear()
            End Sub
        End Class

        ''' <summary>
        ''' Horizontal sequence of draw objects laid out left to right, each child's X being the
        ''' running width. Children spanning fewer lines than the row are shifted in Y by half their
        ''' height per missing line, so they line up against taller neighbours such as fractions.
        ''' With Container set to SquareRoot, a radical sign is drawn around the contents and room
        ''' is added for it.
        ''' </summary>
        Private Class cReportDrawEquation
            Inherits cReportDrawEquationBase
            Protected pEquations As New List(Of cReportDrawEquationBase)

            Private pWidth As Single
            Private pHeight As Single

            Private pContainer As EnumEquationContainer = EnumEquationContainer.None

            Public Sub New()

            End Sub

            ''' <summary>
            ''' Wraps one object as the first child; the container kind is set here or later through
            ''' Container.
            ''' </summary>
            Public Sub New(inEquation As cReportDrawEquationBase, Optional inX As Single = 0.0F, Optional inY As Single = 0.0F, Optional inContainer As EnumEquationContainer = EnumEquationContainer.None)
                MyBase.New(inX, inY)
                'Initiate the location from input parameters
                Add(inEquation)
                pContainer = inContainer
            End Sub

            Public Overrides ReadOnly Property Width As Single
                Get
                    Return pWidth
                End Get
            End Property

            Public Overrides ReadOnly Property Height As Single
                Get
                    Return pHeight
                End Get
            End Property

            Public Overrides Property Location() As Point2S
                Get
                    Return MyBase.Location
                End Get
                Set(value As Point2S)
                    MyBase.Location = value
                End Set
            End Property

            Public Overrides Property TextProperty() As sTextProperties
                Get
                    Return MyBase.TextProperty
                End Get
                Set(value As sTextProperties)
                    MyBase.TextProperty = value
                    For Each wEquation As cReportDrawEquationBase In pEquations
                        wEquation.TextProperty = value
                    Next
                End Set
            End Property

            Public Property Container As EnumEquationContainer
                Get
                    Return pContainer
                End Get
                Set(value As EnumEquationContainer)
                    pContainer = value
                End Set
            End Property

            ''' <summary>
            ''' Width is the sum of the children's widths and height the tallest child. The
            ''' square-root allowance is a fifth of the height from the previous measure or draw,
            ''' read before pHeight is reset. A previous height of 10 adds 2 to the width, and the
            ''' first measure adds nothing.
            ''' </summary>
            Public Overrides Sub MeasureString(inPaper As Graphics, inViewer As cGraphicViewerGDI)
                Try
                    Dim wPosX As Single
                    Dim wPosY As Single

                    Select Case pContainer
                        Case EnumEquationContainer.SquareRoot
                            wPosY = pHeight / 5
                    End Select

                    pWidth = 0
                    pHeight = 0
                    Line = 0

                    For Each wEquation As cReportDrawEquationBase In pEquations

                        ' Line is raised from each child's value as it stood before this measure,
                        ' that is from the child's last ComputeNumberofLines or MeasureString.
                        If Line < wEquation.Line Then Line = wEquation.Line
                        wEquation.MeasureString(inPaper, inViewer)
                        wPosX = wEquation.Width
                        pWidth += wPosX
                        If pHeight < wEquation.Height Then pHeight = wEquation.Height
                    Next

                    pWidth += wPosY

                Catch ex As Exception
                End Try
            End Sub

            Public Overrides Sub ComputeNumberofLines()
                Line = 0
                For Each wEq As cReportDrawEquationBase In pEquations
                    wEq.ComputeNumberofLines()
                    If Line < wEq.Line Then Line = wEq.Line
                Next
            End Sub

            ''' <summary>
            ''' At least 1, otherwise the largest child count.
            ''' </summary>
            Public Overrides Function GetNumberOfLines() As Integer
                Dim wResult As Integer = 1
                For Each wEq As cReportDrawEquationBase In pEquations
                    Dim wCur As Integer = wEq.GetNumberOfLines()
                    If wCur > wResult Then wResult = wCur
                Next
                Return wResult
            End Function

            ''' <summary>
            ''' Sizes each opening (, [ or { item in this row by the tallest multi-line content up
            ''' to its matching close, and recurses into nested rows. The type tests are exact, so
            ''' subclasses of these classes are not matched.
            ''' </summary>
            Public Overrides Sub ComputeParenthesisHeight()
                For i As Integer = 0 To pEquations.Count - 1
                    Dim wEquation As cReportDrawEquationBase = pEquations(i)
                    Dim wItem As cReportDrawEquationItem

                    If wEquation.GetType Is GetType(cReportDrawEquationItem) Then
                        wItem = DirectCast(wEquation, cReportDrawEquationItem)
                        If wItem.Text = "(" Then
                            ComputeParenthesisHeight(i, 1)
                        ElseIf wItem.Text = "[" Then
                            ComputeParenthesisHeight(i, 2)
                        ElseIf wItem.Text = "{" Then
                            ComputeParenthesisHeight(i, 3)
                        End If
                    ElseIf wEquation.GetType Is GetType(cReportDrawEquation) Then
                        wEquation.ComputeParenthesisHeight()
                    End If
                Next
            End Sub

            ''' <summary>
            ''' Scans right from the opener, counting nested openers of the same kind until the
            ''' matching close; dType 1, 2 and 3 select round, square and curly. Non-item children
            ''' contribute their GetNumberOfLines, while items count as one. Both ends get the
            ''' result: for (, a/b, ) the fraction gives 2, so both brackets draw at twice the font
            ''' size. With no close found, only the opener is set.
            ''' </summary>
            Private Overloads Sub ComputeParenthesisHeight(dStart As Integer, dType As Integer)
                Dim wHeight As Integer = 1
                Dim wEndIndex As Integer
                Dim wLevel As Integer
                Dim wFenceCount As Integer = 1
                Dim wStart As Integer = dStart + 1
                Dim wItem As cReportDrawEquationItem

                For wEndIndex = wStart To pEquations.Count - 1
                    If pEquations(wEndIndex).GetType Is GetType(cReportDrawEquationItem) Then
                        wItem = DirectCast(pEquations(wEndIndex), cReportDrawEquationItem)
                        Select Case dType
                            Case 1
                                If wItem.Text = "(" Then
                                    wFenceCount += 1
                                ElseIf wItem.Text = ")" Then
                                    wFenceCount -= 1
                                    If wFenceCount = 0 Then Exit For
                                End If
                            Case 2
                                If wItem.Text = "[" Then
                                    wFenceCount += 1
                                ElseIf wItem.Text = "]" Then
                                    wFenceCount -= 1
                                    If wFenceCount = 0 Then Exit For
                                End If
                            Case 3
                                If wItem.Text = "{" Then
                                    wFenceCount += 1
                                ElseIf wItem.Text = "}" Then
                                    wFenceCount -= 1
                                    If wFenceCount = 0 Then Exit For
                                End If
                        End Select
                    Else
                        wLevel = pEquations(wEndIndex).GetNumberOfLines()
                        If wHeight < wLevel Then wHeight = wLevel
                    End If
                Next

                pEquations(dStart).ParenthesisHeight = wHeight
                If wEndIndex < pEquations.Count Then
                    pEquations(wEndIndex).ParenthesisHeight = wHeight
                End If
            End Sub

            ''' <summary>
            ''' Lays out and draws the children left to right from Location. Each child is measured,
            ''' recounted and placed, then drawn, and its width added. A child with fewer lines than
            ''' the row moves by half its height per missing line: a one-line item of height 10 in a
            ''' two-line row goes to Location.Y + 5.
            ''' </summary>
            Public Overrides Sub Draw2D(inPaper As Graphics, inViewer As cGraphicViewerGDI)

                Try
                    Dim wPosX As Single
                    Dim wPosY As Single

                    ' wStartPoint is the same object as Location, so the square-root shift below
                    ' also moves this row's own Location.
                    Dim wStartPoint As Point2S = Location

                    Select Case pContainer
                        Case EnumEquationContainer.SquareRoot
                            ' Uses pHeight as left by the MeasureString the parent ran just before
                            ' this draw.
                            wPosY = pHeight / 5
                            wStartPoint.X += wPosY
                    End Select

                    pWidth = 0
                    For Each wEquation As cReportDrawEquationBase In pEquations
                        ' Line is never reset in this loop, so it keeps the largest line count
                        ' seen in any child so far.
                        If Line < wEquation.Line Then Line = wEquation.Line
                        wEquation.WorkingLine = Line
                        wEquation.MeasureString(inPaper, inViewer)
                        wEquation.ComputeNumberofLines()
                        wEquation.Location = New Point2S(wStartPoint.X + pWidth, Location.Y - wEquation.Height * (wEquation.Line - Line) / 2)
                        wEquation.Draw2D(inPaper, inViewer)
                        wPosX = wEquation.Width
                        pWidth += wPosX
                        If pHeight < wEquation.Height Then pHeight = wEquation.Height
                    Next

                    Select Case pContainer
                        Case EnumEquationContainer.SquareRoot
                            ' The radical is built from the start point and the total width and
                            ' height of the contents, after the children are drawn.
                            Dim wSquareRoot As New cReportDrawEquationSquareRoot(wStartPoint, pWidth, pHeight)
                            wSquareRoot.Draw2D(inPaper, inViewer)
                    End Select

                    ' The allowance is added after drawing so the Width the parent reads next
                    ' includes the radical's tick.
                    pWidth += wPosY
                Catch ex As Exception
                End Try

            End Sub

            Public Sub Add(inEquation As cReportDrawEquationBase)
                pEquations.Add(inEquation)
            End Sub

            ''' <summary>
            ''' Adds one item per row of a three-column array holding text, superscript and
            ''' subscript. Length / 3 gives the row count, so a 2 by 3 array adds two items.
            ''' </summary>
            Public Sub Add(inEquation As String(,))
                For i As Integer = 0 To CInt(inEquation.Length / 3 - 1)
                    Dim wEqItem As cReportDrawEquationItem = New cReportDrawEquationItem(inEquation(i, 0), inEquation(i, 1), inEquation(i, 2))
                    pEquations.Add(wEqItem)
                Next
            End Sub

        End Class

        ''' <summary>
        ''' Radical sign as a four-point polyline fixed at construction from the start point and the
        ''' content size. With start (0,0), width W and height 10, the points run (W,0), (0,0),
        ''' (-1,-9.75), (-2,-6.5). That is a bar at the start's Y across the contents, then the
        ''' stroke and tick to the left of the start.
        ''' </summary>
        Private Class cReportDrawEquationSquareRoot
            Inherits cReportDrawEquationBase
            Private mLocation As Point2S
            Private mHeight As Single
            Private mWidth As Single
            Private mPoints As New List(Of Point2S)
            Private DrawProperties As sDrawProperties
            ''' <summary>
            ''' With 0 the bar lies at exactly the start point's Y.
            ''' </summary>
            Private mSize As Double = 0

            Public Sub New()
                DrawProperties = New sDrawProperties(Color.Black, 0.5)
            End Sub

            Public Sub New(inLocation As Point2S, inWidth As Single, inHeight As Single)
                DrawProperties = New sDrawProperties(Color.Black, 0.5)
                mLocation = inLocation
                mWidth = inWidth
                mHeight = inHeight
                mPoints.Add(New Point2S(mLocation.X + mWidth, mLocation.Y - mHeight * mSize))
                mPoints.Add(New Point2S(mLocation.X, mLocation.Y - mHeight * mSize))
                mPoints.Add(New Point2S(mLocation.X - mHeight / 10, mLocation.Y - mHeight * 0.975))
                mPoints.Add(New Point2S(mLocation.X - mHeight / 5, mLocation.Y - mHeight * 0.65))
            End Sub

            Public Overrides Sub Draw2D(inPaper As Graphics, inViewer As cGraphicViewerGDI)
                Try
                    DrawPolyline(inPaper, inViewer, DrawProperties, mPoints.ToArray)
                Catch ex As Exception

                End Try
            End Sub

            ''' <summary>
            ''' Needs at least two points. Each point is scaled with the width and height
            ''' conversions with Y taken as absolute, then drawn with a black pen whose width is the
            ''' device size of 0.005 projected units.
            ''' </summary>
            Private Sub DrawPolyline(inPaper As Graphics, inViewer As cGraphicViewerGDI, inDrawProperty As sDrawProperties, Points() As Point2S)
                If Points.Count > 1 Then
                    Dim wPointF(Points.Count - 1) As PointF

                    For i As Integer = 0 To Points.Count - 1
                        wPointF(i) = New PointF(inViewer.ProjectedToDeviceW(Points(i).X), Math.Abs(inViewer.ProjectedToDeviceH(Points(i).Y)))
                    Next

                    Using wPen As New Pen(Brushes.Black, inViewer.ProjectedToDeviceW(0.005))
                        inPaper.DrawLines(wPen, wPointF)
                    End Using
                End If
            End Sub
        End Class

        ''' <summary>
        ''' Leaf or wrapper with optional scripts. Either mText holds a string drawn directly, or
        ''' mTextItem holds a nested object drawn as the base. The superscript and subscript may
        ''' each be a string or a nested object. Width is the base plus the wider script and Height
        ''' the base height only. MeasureString must run before Draw2D, which uses the stored sizes.
        ''' </summary>
        Private Class cReportDrawEquationItem
            Inherits cReportDrawEquationBase
            Protected mTextItem As cReportDrawEquationBase
            Protected mSubScriptItem As cReportDrawEquationBase
            Protected mSuperScriptItem As cReportDrawEquationBase
            Protected mSubscript As String
            Protected mSuperScript As String
            Protected mWidth As Single
            Protected mHeight As Single
            Protected mTextWidth As Single
            Protected mTextHeight As Single
            Protected mText As String

            Private mSuperscriptSize As SizeF
            Private mSubscriptSize As SizeF
            Private mBaseSize As SizeF

            Public Sub New(inText As cReportDrawEquationBase, inSuperscript As cReportDrawEquationBase, inSubscript As cReportDrawEquationBase, Optional inX As Single = 0.0F, Optional inY As Single = 0.0F)
                MyBase.New()
                'Initiate the location from input parameters
                Location = New Point2S(inX, inY)
                mTextItem = inText
                mSuperScriptItem = inSuperscript
                mSubScriptItem = inSubscript
            End Sub

            Public Sub New(inText As String, Optional inSuperscript As String = "", Optional inSubscript As String = "", Optional inX As Single = 0.0F, Optional inY As Single = 0.0F)
                MyBase.New()
                'Initiate the location from input parameters
                Location = New Point2S(inX, inY)
                mText = inText
                mSuperScript = inSuperscript
                mSubscript = inSubscript
            End Sub

            Public Property Subscript() As String
                Get
                    Return mSubscript
                End Get
                Set(value As String)
                    mSubscript = value
                End Set
            End Property

            Public Property SuperScript() As String
                Get
                    Return mSuperScript
                End Get
                Set(value As String)
                    mSuperScript = value
                End Set
            End Property

            Public Property SuperScriptItem() As cReportDrawEquationBase
                Get
                    Return mSuperScriptItem
                End Get
                Set(value As cReportDrawEquationBase)
                    mSuperScriptItem = value
                End Set
            End Property

            Public Property SubScriptItem() As cReportDrawEquationBase
                Get
                    Return mSubScriptItem
                End Get
                Set(value As cReportDrawEquationBase)
                    mSubScriptItem = value
                End Set
            End Property


            ''' <summary>
            ''' Assigning the text style also rebuilds the script style at ScriptSizeRatio times the
            ''' size; size 10 with the default 0.5 gives 5. The parent assigns this on every draw,
            ''' so a changed ratio shows on the next draw.
            ''' </summary>
            Public Overrides Property TextProperty() As sTextProperties
                Get
                    Return MyBase.TextProperty
                End Get
                Set(value As sTextProperties)
                    MyBase.TextProperty = value
                    ScriptProperty = New sTextProperties(value.Color, value.FontName, value.Size * ScriptSizeRatio, 0, value.VAlign, value.HAlign, value.Bold, value.Italic, value.FirstTab)
                End Set
            End Property

            Public Overrides ReadOnly Property Width As Single
                Get
                    Return mWidth
                End Get
            End Property

            Public Overrides ReadOnly Property Height As Single
                Get
                    Return mHeight
                End Get
            End Property

            Public Overrides Property Location() As Point2S
                Get
                    Return MyBase.Location
                End Get
                Set(value As Point2S)
                    MyBase.Location = value
                End Set
            End Property

            ''' <summary>
            ''' Draws the base, then any superscript and subscript. An asterisk is drawn as a middle
            ''' dot. Brackets, + and - use a font scaled by ParenthesisHeight. Round and square
            ''' brackets move in Y by (ParenthesisHeight - 1) half heights: with height 10 and
            ''' ParenthesisHeight 2 the move is 5. Closing brackets and + - also move left by a
            ''' fifth of the width.
            ''' </summary>
            Public Overrides Sub Draw2D(inPaper As Graphics, inViewer As cGraphicViewerGDI)
                Dim wScriptProperty As sTextProperties
                If mTextItem Is Nothing Then
                    If mText = "*" Then
                        DrawString(inPaper, inViewer, "·", TextProperty, Location)
                    ElseIf mText = "[" OrElse mText = "(" Then
                        Dim wParenthesis As sTextProperties
                        wParenthesis = New sTextProperties(TextProperty.Color, TextProperty.FontName, TextProperty.Size * ParenthesisHeight, 0, TextProperty.VAlign, TextProperty.HAlign, TextProperty.Bold, TextProperty.Italic, TextProperty.FirstTab)
                        ' Location is changed in place here. A parent item that passed its own
                        ' Location down shares the object, so it sees the move too.
                        Location.Y -= (ParenthesisHeight - 1) * mHeight / 2
                        DrawString(inPaper, inViewer, mText, wParenthesis, Location)
                    ElseIf mText = "]" OrElse mText = ")" Then
                        Dim wParenthesis As sTextProperties
                        wParenthesis = New sTextProperties(TextProperty.Color, TextProperty.FontName, TextProperty.Size * ParenthesisHeight, 0, TextProperty.VAlign, TextProperty.HAlign, TextProperty.Bold, TextProperty.Italic, TextProperty.FirstTab)
                        Location = New Point2S(Location.X - mWidth * 0.2, Location.Y - (ParenthesisHeight - 1) * mHeight / 2)
                        DrawString(inPaper, inViewer, mText, wParenthesis, Location)
                    ElseIf mText = "+" OrElse mText = "-" Then
                        Dim wParenthesis As sTextProperties
                        wParenthesis = New sTextProperties(TextProperty.Color, TextProperty.FontName, TextProperty.Size * ParenthesisHeight, 0, TextProperty.VAlign, TextProperty.HAlign, TextProperty.Bold, TextProperty.Italic, TextProperty.FirstTab)
                        Location = New Point2S(Location.X - mWidth * 0.2, Location.Y)
                        DrawString(inPaper, inViewer, mText, wParenthesis, Location)
                    ElseIf mText = "{" Then
                        Dim wParenthesis As sTextProperties
                        wParenthesis = New sTextProperties(TextProperty.Color, TextProperty.FontName, TextProperty.Size * ParenthesisHeight, 0, TextProperty.VAlign, TextProperty.HAlign, TextProperty.Bold, TextProperty.Italic, TextProperty.FirstTab)
                        ' Curly braces move only when enlarged, and then left by a full width.
                        If ParenthesisHeight > 1 Then
                            Location = New Point2S(Location.X - mWidth, Location.Y - (ParenthesisHeight - 1) * mHeight / 2)
                        End If
                        DrawString(inPaper, inViewer, mText, wParenthesis, Location)
                    ElseIf mText = "}" Then
                        Dim wParenthesis As sTextProperties
                        wParenthesis = New sTextProperties(TextProperty.Color, TextProperty.FontName, TextProperty.Size * ParenthesisHeight, 0, TextProperty.VAlign, TextProperty.HAlign, TextProperty.Bold, TextProperty.Italic, TextProperty.FirstTab)
                        If ParenthesisHeight > 1 Then
                            Location = New Point2S(Location.X - mWidth, Location.Y - (ParenthesisHeight - 1) * mHeight / 2)
                        End If
                        DrawString(inPaper, inViewer, mText, wParenthesis, Location)
                    Else
                        DrawString(inPaper, inViewer, mText, TextProperty, Location)
                    End If
                    wScriptProperty = ScriptProperty
                Else
                    ' The nested base shares this item's Location object and style, then draws
                    ' itself.
                    mTextItem.TextProperty = TextProperty
                    mTextItem.Location = Location
                    mTextItem.Draw2D(inPaper, inViewer)
                    mTextItem.WorkingLine = WorkingLine
                    wScriptProperty = ScriptProperty
                End If
                If mSuperScriptItem Is Nothing Then
                    If Not mSuperScript Is Nothing AndAlso mSuperScript <> "" Then
                        If cReportDrawEquationBase.SuperScriptPosition = 0 Then
                            DrawSuperscript(inPaper, inViewer, mText, mSuperScript, TextProperty, ScriptProperty, Location,
                                            mSuperscriptSize, mBaseSize)
                        Else
                            Dim wPoint2S As New Point2S(Location.X, Location.Y - (mHeight - mSuperScriptItem.Height) *
                                                        cReportDrawEquationBase.SuperScriptPosition)
                            DrawSuperscript(inPaper, inViewer, mText, mSuperScript, TextProperty, ScriptProperty, wPoint2S,
                                            mSuperscriptSize, mBaseSize)
                        End If
                    End If
                Else
                    ' Superscript items get the script style and start at X plus the base width.
                    ' With a non-zero SuperScriptPosition they move by half their height for each
                    ' line beyond one, so a one-line exponent stays at the base's Y.
                    mSuperScriptItem.TextProperty = wScriptProperty
                    If cReportDrawEquationBase.SuperScriptPosition = 0 Then
                        mSuperScriptItem.Location = New Point2S(Location.X + mTextWidth, Location.Y)
                    Else
                        mSuperScriptItem.Location = New Point2S(Location.X + mTextWidth,
                                                                Location.Y - (mSuperScriptItem.Line - 1) * mSuperScriptItem.Height / 2)
                    End If
                    mSuperScriptItem.Draw2D(inPaper, inViewer)
                End If
                If mSubScriptItem Is Nothing Then
                    If Not mSubscript Is Nothing AndAlso mSubscript <> "" Then
                        If cReportDrawEquationBase.SubScriptPosition = 0 Then
                            DrawSuperscript(inPaper, inViewer, mText, mSubscript, TextProperty, ScriptProperty, Location, mSubscriptSize, mBaseSize)
                        Else
                            Dim wPoint2S As New Point2S(Location.X, Location.Y - (mHeight - mSubScriptItem.Height) *
                                                        cReportDrawEquationBase.SubScriptPosition)
                            DrawSuperscript(inPaper, inViewer, mText, mSubscript, TextProperty, ScriptProperty, wPoint2S, mSubscriptSize, mBaseSize)
                        End If
                    End If
                Else
                    ' Subscript items are re-measured here so their height is current, then placed
                    ' one height away from the base's Y.
                    mSubScriptItem.TextProperty = wScriptProperty
                    mSubScriptItem.MeasureString(inPaper, inViewer)
                    SubScriptItem.Location = New Point2S(Location.X + mTextWidth, Location.Y + mSubScriptItem.Height)
                    mSubScriptItem.Draw2D(inPaper, inViewer)
                End If
            End Sub

            ''' <summary>
            ''' Plain text spans one line; a nested base reports its own count.
            ''' </summary>
            Public Overrides Sub ComputeNumberofLines()
                If mTextItem Is Nothing Then
                    Line = 1
                Else
                    mTextItem.ComputeNumberofLines()
                    Line = mTextItem.Line
                End If
            End Sub

            Public Overrides Function GetNumberOfLines() As Integer
                If mTextItem Is Nothing Then
                    Return 1
                End If

                Return mTextItem.GetNumberOfLines()
            End Function

            ''' <summary>
            ''' Measures the base, drawing the asterisk as the dot and brackets at their enlarged
            ''' size, then each script, then sets Width and Height. The base width is tightened when
            ''' script items follow, as the two branches below show. Nested bases have no text, so
            ''' Len gives 0 and they are never tightened.
            ''' </summary>
            Public Overrides Sub MeasureString(inPaper As Graphics, inViewer As cGraphicViewerGDI)
                Dim wScriptProperty As sTextProperties
                If mTextItem Is Nothing Then
                    If mText = "*" Then
                        mBaseSize = MeasureStringExact(inPaper, inViewer, "·", TextProperty)
                    ElseIf mText = "[" Or mText = "]" Or mText = "(" Or mText = ")" Then
                        Dim wParenthesis As sTextProperties
                        wParenthesis = New sTextProperties(TextProperty.Color, TextProperty.FontName, TextProperty.Size * ParenthesisHeight, 0, TextProperty.VAlign, TextProperty.HAlign, TextProperty.Bold, TextProperty.Italic, TextProperty.FirstTab)
                        mBaseSize = MeasureStringExact(inPaper, inViewer, mText, wParenthesis)
                    Else
                        mBaseSize = MeasureStringExact(inPaper, inViewer, mText, TextProperty)
                    End If

                    wScriptProperty = ScriptProperty

                    Line = 1
                Else
                    mTextItem.MeasureString(inPaper, inViewer)
                    mBaseSize = New SizeF(mTextItem.Width, mTextItem.Height)
                    wScriptProperty = mTextItem.ScriptProperty
                    Line = mTextItem.Line
                End If

                If mSuperScriptItem Is Nothing Then
                    ' String scripts are measured with this item's script style. A Nothing or
                    ' empty string leaves the stored size as it was.
                    If Not mSuperScript = "" Then
                        mSuperscriptSize = MeasureStringExact(inPaper, inViewer, mSuperScript, ScriptProperty)
                    End If
                Else
                    Dim wLength As Integer = Len(mText)

                    ' Base text of 2 to 4 characters is narrowed to 0.9 before a superscript item.
                    If wLength <= 4 And wLength > 1 Then
                        mBaseSize.Width = mBaseSize.Width * 0.9
                    End If

                    mSuperScriptItem.TextProperty = wScriptProperty
                    mSuperScriptItem.MeasureString(inPaper, inViewer)
                    mSuperscriptSize = New SizeF(mSuperScriptItem.Width, mSuperScriptItem.Height)
                End If

                If mSubScriptItem Is Nothing Then
                    If mSubscript <> "" Then
                        mSubscriptSize = MeasureStringExact(inPaper, inViewer, mSubscript, ScriptProperty)
                    End If
                Else
                    Dim wLength As Integer = Len(mText)
                    ' Before a subscript item, 1 or 2 characters narrow to 0.85 and more than 3 to
                    ' 0.9, while exactly 3 stay. A base x of width 10 with a subscript item 4 wide
                    ' gives 8.5 + 4 = 12.5.
                    If wLength = 1 Then
                        mBaseSize.Width = mBaseSize.Width * 0.85
                    ElseIf wLength = 2 Then
                        mBaseSize.Width = mBaseSize.Width * 0.85
                    ElseIf wLength > 3 Then
                        mBaseSize.Width = mBaseSize.Width * 0.9
                    End If

                    mSubScriptItem.TextProperty = wScriptProperty
                    mSubScriptItem.MeasureString(inPaper, inViewer)
                    mSubscriptSize = New SizeF(mSubScriptItem.Width, mSubScriptItem.Height)
                End If

                mHeight = mBaseSize.Height

                mTextHeight = mBaseSize.Height
                mTextWidth = mBaseSize.Width

                ' Only the wider script is added, since superscript and subscript share the space
                ' right of the base.
                If mSuperscriptSize.Width > mSubscriptSize.Width Then
                    mWidth = mBaseSize.Width + mSuperscriptSize.Width
                Else
                    mWidth = mBaseSize.Width + mSubscriptSize.Width
                End If
            End Sub

            Public Property Text As String
                Get
                    Return mText
                End Get
                Set(value As String)
                    mText = value
                End Set
            End Property
        End Class

        ''' <summary>
        ''' Two objects stacked with a rule between them. Width is the wider part, Height their sum
        ''' and Line the sum of their lines, so a/b spans 2 lines and enlarges brackets around it.
        ''' mAHeight keeps the top height, which is where the bottom part and the rule are placed.
        ''' </summary>
        Private Class cReportDrawEquationFraction
            Inherits cReportDrawEquationBase
            Protected mTop As cReportDrawEquationBase
            Protected mBottom As cReportDrawEquationBase
            Private mWidth As Single
            Private mHeight As Single
            Private mAHeight As Single
            Private mTWidth As Single
            Private mBWidth As Single
            Private LineProperty As sDrawProperties


            Public Sub New(inTopEquation As cReportDrawEquationBase, inBottomEquation As cReportDrawEquationBase, Optional inX As Single = 0.0F, Optional inY As Single = 0.0F)
                MyBase.New()
                'Initiate the location from input parameters
                Location = New Point2S(inX, inY)
                mTop = inTopEquation
                mBottom = inBottomEquation
                LineProperty = New sDrawProperties(Color.Black, 0.5)
            End Sub

            Public Overrides ReadOnly Property Width As Single
                Get
                    Return mWidth
                End Get
            End Property


            Public Overrides ReadOnly Property Height As Single
                Get
                    Return mHeight
                End Get
            End Property

            Public Overrides Property Location() As Point2S
                Get
                    Return MyBase.Location
                End Get
                Set(value As Point2S)
                    MyBase.Location = value
                End Set
            End Property

            ''' <summary>
            ''' Returns the top part as a row, wrapping a part that is not a row in a new row on
            ''' each read. The msup handling uses this to rebuild a fraction after splitting a
            ''' bracketed group.
            ''' </summary>
            Public Property TopEquation As cReportDrawEquation
                Get
                    Dim wEq As cReportDrawEquation = TryCast(mTop, cReportDrawEquation)
                    If (wEq Is Nothing) Then
                        wEq = New cReportDrawEquation()
                        wEq.Add(mTop)

                        Return wEq
                    End If

                    Return wEq
                End Get
                Set(value As cReportDrawEquation)
                    mTop = value
                End Set
            End Property

            ''' <summary>
            ''' Same as TopEquation for the bottom part.
            ''' </summary>
            Public Property BottomEquation As cReportDrawEquation
                Get
                    Dim wEq As cReportDrawEquation = TryCast(mBottom, cReportDrawEquation)
                    If (wEq Is Nothing) Then
                        wEq = New cReportDrawEquation()
                        wEq.Add(mBottom)
                        Return wEq
                    End If

                    Return wEq
                End Get
                Set(value As cReportDrawEquation)
                    mBottom = value
                End Set
            End Property

            ''' <summary>
            ''' Passes the style to both parts so they are measured with it.
            ''' </summary>
            Public Overrides Property TextProperty() As sTextProperties
                Get
                    Return MyBase.TextProperty
                End Get
                Set(value As sTextProperties)
                    MyBase.TextProperty = value
                    mTop.TextProperty = value
                    mBottom.TextProperty = value
                End Set
            End Property

            ''' <summary>
            ''' Line count is top plus bottom, each counted first.
            ''' </summary>
            Public Overrides Sub ComputeNumberofLines()
                Line = 0
                mTop.ComputeNumberofLines()
                Line += mTop.Line
                mBottom.ComputeNumberofLines()
                Line += mBottom.Line
            End Sub

            Public Overrides Function GetNumberOfLines() As Integer
                Dim wResult As Integer = 0
                wResult += mTop.GetNumberOfLines()
                wResult += mBottom.GetNumberOfLines()

                Return wResult
            End Function

            ''' <summary>
            ''' Measures both parts and stores their widths and heights for Draw2D. A top 8 wide and
            ''' a bottom 12 wide give a width of 12; the height is the two heights added, and
            ''' mAHeight keeps the top height.
            ''' </summary>
            Public Overrides Sub MeasureString(inPaper As Graphics, inViewer As cGraphicViewerGDI)

                Line = 0

                'Determine the width and height of the top equation
                mTop.MeasureString(inPaper, inViewer)

                Dim wTopWidth As Single = mTop.Width
                Dim wTopHeight As Single = mTop.Height

                Line += mTop.Line

                'Determine the width and height of the bottom equation
                mBottom.MeasureString(inPaper, inViewer)

                Dim wBottomWidth As Single = mBottom.Width
                Dim wBottomHeight As Single = mBottom.Height

                Line += mBottom.Line

                'Fraction width will be the wider between the 2 equations
                'Fraction height will be the sum of both equation height
                mWidth = IIf(wTopWidth > wBottomWidth, wTopWidth, wBottomWidth)
                mAHeight = wTopHeight
                mHeight = mTop.Height + mBottom.Height

                mTWidth = wTopWidth
                mBWidth = wBottomWidth

            End Sub

            ''' <summary>
            ''' Places both parts centred in the fraction width; for a top 8 wide under a width of
            ''' 12 the top is offset by 2. When the top spans fewer lines than the bottom, both
            ''' parts and the rule are shifted by half heights. Otherwise the top sits at Location,
            ''' and the bottom and the rule sit one top height away.
            ''' </summary>
            Public Overrides Sub Draw2D(inPaper As Graphics, inViewer As cGraphicViewerGDI)


                Line = 0
                Line += mTop.Line
                Line += mBottom.Line

                If mTWidth > mBWidth Then
                    If mTop.Line < mBottom.Line Then
                        'Draw Top and Bottom equations, centered
                        mTop.Location = New Point2S(Me.Location.X + (mWidth - mTWidth) / 2, Me.Location.Y - mTop.Height / 2)
                    Else
                        mTop.Location = New Point2S(Me.Location.X + (mWidth - mTWidth) / 2, Me.Location.Y)
                    End If

                    mTop.WorkingLine = mTop.Line
                    mTop.Draw2D(inPaper, inViewer)

                    If mTop.Line < mBottom.Line Then
                        mBottom.Location = New Point2S(Me.Location.X + (mWidth - mBWidth) / 2, Me.Location.Y - (mTop.Height + mBottom.Height) / 2)
                    Else
                        mBottom.Location = New Point2S(Me.Location.X + (mWidth - mBWidth) / 2, Me.Location.Y + mAHeight)
                    End If

                    mBottom.WorkingLine = mBottom.Line
                    mBottom.Draw2D(inPaper, inViewer)
                Else
                    ' When the bottom is at least as wide, its centring offset is zero, so it
                    ' starts at Location.X. The style is pushed into both parts first.
                    mTop.TextProperty = TextProperty
                    'Draw Top and Bottom equations, centered
                    If mTop.Line <> mBottom.Line Then
                        mTop.Location = New Point2S(Me.Location.X + (mWidth - mTWidth) / 2, Me.Location.Y - mTop.Height / 2)
                    Else
                        mTop.Location = New Point2S(Me.Location.X + (mWidth - mTWidth) / 2, Me.Location.Y)
                    End If

                    mTop.WorkingLine = mTop.Line
                    mTop.Draw2D(inPaper, inViewer)

                    mBottom.TextProperty = TextProperty
                    If mTop.Line <> mBottom.Line Then
                        mBottom.Location = New Point2S(Me.Location.X, Me.Location.Y - (mTop.Height + mBottom.Height) / 2)
                    Else
                        mBottom.Location = New Point2S(Me.Location.X, Me.Location.Y + mAHeight)
                    End If

                    mBottom.WorkingLine = mBottom.Line
                    mBottom.Draw2D(inPaper, inViewer)
                End If

                ' Height is refreshed after drawing, since drawing a row can update that row's
                ' stored height.
                mHeight = mTop.Height + mBottom.Height

                'The fraction line will be in between the 2 equations
                If mTop.Line < mBottom.Line Then
                    ' The rule spans the full fraction width, drawn with a pen whose width is the
                    ' device size of 0.005 projected units.
                    Dim wFractionY As Double = inViewer.ProjectedToDeviceH(Me.Location.Y - (mTop.Height + mBottom.Height) / 2)

                    Dim wPoint1 = New PointF(inViewer.ProjectedToDeviceW(Me.Location.X), wFractionY)
                    Dim wPoint2 = New PointF(inViewer.ProjectedToDeviceW(Me.Location.X + mWidth), wFractionY)

                    Using wPen As New Pen(Brushes.Black, inViewer.ProjectedToDeviceW(0.005))
                        inPaper.DrawLine(wPen, wPoint1, wPoint2)
                    End Using
                Else
                    Dim wFractionY As Double = inViewer.ProjectedToDeviceH(Me.Location.Y + mAHeight)
                    Dim wPoint1 = New PointF(inViewer.ProjectedToDeviceW(Me.Location.X), wFractionY)
                    Dim wPoint2 = New PointF(inViewer.ProjectedToDeviceW(Me.Location.X + mWidth), wFractionY)

                    Using wPen As New Pen(Brushes.Black, inViewer.ProjectedToDeviceW(0.005))
                        inPaper.DrawLine(wPen, wPoint1, wPoint2)
                    End Using
                End If

            End Sub

        End Class

#End Region

        ''' <summary>
        ''' Copies field by field. Points and rectangles are copied through their Duplicate methods,
        ''' but the parsed tree is shared, so both boxes draw the same mEquation object until one of
        ''' them re-parses. Styles are assigned as they are.
        ''' </summary>
        Public Function Duplicate() As cEquationBox
            Dim wRes As New cEquationBox(True)
            With wRes
                .Text = Text
                .Angle = Angle
                .RefPoint = RefPoint.Duplicate
                .LToR = LToR
                .MembTag = MembTag
                .DispTag = DispTag

                .TextProps = TextProps
                .DrawProps = DrawProps

                .FitInRect = FitInRect
                .Rectangle = Rectangle.Duplicate
                .Outline = Outline

                .XMLTag = XMLTag
                .Alive = Alive
                .Tag = Tag

                .RefPtPrev = RefPtPrev.Duplicate
                .TextPrev = TextPrev
                .DrawnRect = Me.DrawnRect.Duplicate
                .myEdited = myEdited
                .mEquation = mEquation
                .mMathXML = mMathXML


            End With
            Return wRes

        End Function

        ''' <summary>
        ''' Returns the default sBounds2D without measuring; UpdateBounds is the member that adds
        ''' this box to a bounds.
        ''' </summary>
        Public Function GetBounds() As sBounds2D Implements iGraphicEntity2D.GetBounds
            Dim wRes As sBounds2D = Nothing
            Return wRes

        End Function

        ''' <summary>
        ''' Returns a partial match when the anchors match under xApp.CompareObjectsMatch and the
        ''' texts are equal. Anything else gives None, including an object of another type, because
        ''' the failed cast is caught.
        ''' </summary>
        Public Function CompareTo(obj As Object) As Integer Implements System.IComparable.CompareTo
            Dim wRes As ObjectCompareResults = ObjectCompareResults.None
            Dim wPt As cEquationBox
            Try
                wPt = CType(obj, cEquationBox)
                If xApp.CompareObjectsMatch(RefPoint, wPt.RefPoint, False) Then
                    If Text = wPt.Text Then
                        wRes = ObjectCompareResults.PartailMatch

                    End If
                End If
            Catch ex As Exception

            End Try
            Return wRes

        End Function

        Public Sub ReadFromXML(ByRef inFile As cXMLFile, inEndTag As String) Implements iGraphicEntity2D.ReadFromXML
        End Sub

        ''' <summary>
        ''' Adds degrees to Angle; the anchor stays where it is.
        ''' </summary>
        Public Sub Rotate(inAngle As Double) Implements iGraphicEntity2D.Rotate
            Angle += inAngle
        End Sub

        Public Sub Rotate(inCX As Double, inCY As Double) Implements iGraphicEntity2D.Rotate

        End Sub

        ''' <summary>
        ''' Scales the anchor and the frame alike; Angle and text size do not change.
        ''' </summary>
        Public Sub Scale(inDx As Double, inDy As Double) Implements iGraphicEntity2D.Scale
            Rectangle.Scale(inDx, inDy)
            RefPoint.Scale(inDx, inDy)
        End Sub

        Public Sub ScaleToFitInRectangle(inRect As cRectangle2D, inKeepAspect As Boolean) Implements iGraphicEntity2D.ScaleToFitInRectangle

        End Sub

        ''' <summary>
        ''' Hit test against the box from the last normal-mode draw. A rectangle of DrawnRect's
        ''' size, centred on the origin, is turned by -Angle and moved to DrawnRect's centre, and
        ''' the polygon's own test decides. Drawing in fitted mode never refreshes DrawnRect.
        ''' </summary>
        Public Function SelectAtPoint(inX As Double, inY As Double) As Boolean Implements iGraphicEntity2D.SelectAtPoint
            Dim wRes As Boolean = False

            With DrawnRect
                Dim wangle As Double = Angle
                Dim wWidth = .Width
                Dim wHeight = .Height
                Dim wX = .X1
                Dim wY = .Y1
                Dim wInRec As New cRectangle2D(-wWidth / 2, -wHeight / 2, wWidth, wHeight)
                Dim wPG As New cPolygon2D(wInRec)
                wPG.Rotate(-Angle)
                wPG.Move(wX, wY)


                If wPG.SelectAtPoint(inX, inY) Then
                    wRes = True
                Else
                    wRes = False
                End If
            End With

            Return wRes
        End Function

        ''' <summary>
        ''' Rectangle selection tests only the anchor point, not the drawn extent.
        ''' </summary>
        Public Function SelectInRectangle(inRect As cRectangle2D) As Boolean Implements iGraphicEntity2D.SelectInRectangle
            Return RefPoint.SelectInRectangle(inRect)
        End Function

        ''' <summary>
        ''' Does nothing when both anchor coordinates are exactly zero. Otherwise it adds the anchor
        ''' and the extent from TextProps.GetTextBounds, which is computed from the raw formula text
        ''' at Angle, not from the drawn equation.
        ''' </summary>
        Public Sub UpdateBounds(ByRef inBound As sBounds2D) Implements iGraphicEntity2D.UpdateBounds

            If RefPoint.X <> 0.0 Or RefPoint.Y <> 0.0 Then
                RefPoint.UpdateBounds(inBound)
                inBound.Update(TextProps.GetTextBounds(RefPoint, Text, Angle))

            End If


        End Sub

        ''' <summary>
        ''' Writes only what is set. That is the caption if any, Rectangle in fitted mode or
        ''' RefPoint otherwise, and DispTag or else the text properties. A non-zero angle, a
        ''' non-None outline and the previous state when Edited follow.
        ''' </summary>
        Public Sub WriteToXML(ByRef inFile As cXMLFile, inTabs As Integer) Implements iGraphicEntity2D.WriteToXML
            If XMLTag = "" Then XMLTag = "TextBox"
            With inFile
                .WriteNodeStart(XMLTag, inTabs)

                If Text <> "" Then
                    .WriteValueLine("Caption", Text, inTabs + 1)
                End If
                If FitInRect = True Then
                    .WriteValueLine("FitInRect", FitInRect.ToString, inTabs + 1)
                    Rectangle.WriteAttributesToXML(inFile, inTabs + 1, "Rectangle")
                Else
                    RefPoint.WriteAttributesToXML(inFile, inTabs + 1, "RefPoint")
                End If
                If DispTag <> "" Then
                    .WriteValueLine("DispTag", DispTag, inTabs + 1)
                Else
                    ' Sets the node name on TextProps before writing it.
                    TextProps.XMLTag = "TextProperties"
                    TextProps.WriteToXML(inFile, inTabs + 1)

                End If

                If Angle <> 0 Then
                    .WriteValueLine("Angle", xApp.DblToStr(Angle), inTabs + 1)
                End If
                If Outline <> BasicShapeTypes.None Then
                    .WriteValueLine("OutlineStyle", Outline.ToString, inTabs + 1)
                End If
                If Me.Edited Then
                    .WriteValueLine("Edited", Edited.ToString, inTabs + 1)
                    .WriteValueLine("CaptionPrev", TextPrev, inTabs + 1)
                    RefPtPrev.WriteAttributesToXML(inFile, inTabs + 1, "RefPointPrev")

                End If

                .WriteNodeEnd(XMLTag, inTabs)
            End With
        End Sub

        Public Function ReadFromGraphicFile(inGRF As cGraphicFileReader) As FunctionResponse Implements iGraphicEntity2D.ReadFromGraphicFile


            Return FunctionResponse.None
        End Function

        Public Function WriteToGraphicFile(inGRF As cGraphicFileWriter) As FunctionResponse Implements iGraphicEntity2D.WriteToGraphicFile

            Return FunctionResponse.None
        End Function

        Public Sub AlignFromOriginToLine(inLine As cLine2D) Implements iGraphicEntity2D.AlignFromOriginToLine
            ' Rotate changes only Angle, so the anchor is only translated to the line's first
            ' point.
            Rotate(-inLine.AngleDeg())
            Move(inLine.Pt1.X, inLine.Pt1.Y)
        End Sub

        Public Sub AlignFromLineToOrigin(inRefLine As cLine2D) Implements iGraphicEntity2D.AlignFromLineToOrigin
            ' Reverse of AlignFromOriginToLine: translate back, then undo the rotation.
            Move(-inRefLine.Pt1.X, -inRefLine.Pt1.Y)
            Rotate(inRefLine.AngleDeg())
        End Sub

        Public Sub Clip(inBounds As sBounds2D, inRetain As ClipReturnTypes) Implements iGraphicEntity2D.Clip

        End Sub

        Public Sub Clip(inPg As cPolygon2D, inRetain As ClipReturnTypes) Implements iGraphicEntity2D.Clip

        End Sub

        Public Sub Clip(inRect As cRectangle2D, inRetain As ClipReturnTypes) Implements iGraphicEntity2D.Clip

        End Sub

        ''' <summary>
        ''' Reports the text box type, matching the TextBox tag written to files.
        ''' </summary>
        Public Function EntityType() As String Implements iGraphicEntity2D.EntityType
            Return GrEntityTypes.sTextBox.ToString
        End Function

        Public Sub FlipAboutAxis(inAxis As FlipAxisTypes) Implements iGraphicEntity2D.FlipAboutAxis

        End Sub

        Public Sub FlipAboutLine(inLine As cLine2D) Implements iGraphicEntity2D.FlipAboutLine

        End Sub

        ''' <summary>
        ''' Keeps the current text and anchor as the previous state for Edited output, with the
        ''' stored anchor offset by (inDx, inDy).
        ''' </summary>
        Public Sub CopyCurrentToPrevious(inDx As Double, inDy As Double) Implements iGraphicEntity2D.CopyCurrentToPrevious
            RefPtPrev = RefPoint
            TextPrev = Text
            RefPtPrev.Move(inDx, inDy)
        End Sub

#Region " Private Members "

        Private myEdited As Boolean
        ''' <summary>
        ''' Tag string from the last parse, exposed through MathXML.
        ''' </summary>
        Private mMathXML As String
        ''' <summary>
        ''' Root of the drawable tree. Each ParseEquation replaces it, and boxes made by Duplicate
        ''' share it.
        ''' </summary>
        Private mEquation As cReportDrawEquationCollection
#End Region


    End Class

End Namespace
