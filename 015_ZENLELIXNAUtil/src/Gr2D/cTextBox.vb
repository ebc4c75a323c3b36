Imports System.Drawing
Imports System.Text
Imports ZENLELIX.NAUtil.Common

Namespace Gr2D
''' <remarks>
''' If inWidth is not specified, the whole string will be drawn as a line (possible multi-line
''' with carriage returns embedded as CHR$(10).
'''
''' If inWidth is specified, the text will be broken automatically into a series of lines
''' within the specified total width. If the inText parameter contains CHR$(10) then multiple block of
''' lines each block in 1 or n paragraphs separated by CHR$(10) characters.
''' </remarks>
Public Class cTextBox
    Implements iGraphicEntity2D

    Private mText As String
    Private mTextLine As New List(Of cTextLineParts)
    Private mWidth As Double
    Private mHeight As Double
    Private mIsParsed As Boolean
    ''' <summary>
    ''' Pixels per world unit used to wrap when no viewer is available.
    ''' </summary>
    Private mScale As Single = 96

    Public LeftBound As Double = -100000

    Public Angle As Double
    Public RefPoint As sPoint2D
    Public LToR As Boolean

    Public MembTag As String

    Public DispTag As String
    Public TextProps As sTextProperties
    Public DrawProps As sDrawProperties

    'makes this textbox to fit in a given rectangle
    Public FitInRect As Boolean
    Public Rectangle As cRectangle2D


    Public Outline As BasicShapeTypes

    Public XMLTag As String = "TextBox"

    Public Alive As Boolean = True

    Public Tag As String

    Public RefPtPrev As sPoint2D

    Public TextPrev As String

    Public PageWidth As Double

    ''' <summary>
    ''' X1/Y1 hold the centre of the last drawn box, not a corner.
    ''' </summary>
    Public DrawnRect As cRectangle2D

    Private myEdited As Boolean

    Private mIgnoreScript As Boolean

    Public Sub New()
        Me.New(True)
    End Sub

    Public Sub New(inDoInitialize As Boolean)
        Rectangle = New cRectangle2D(True)
        RefPoint = New sPoint2D
        RefPtPrev = New sPoint2D
        DrawnRect = New cRectangle2D(True)
        TextProps = New sTextProperties
        DrawProps = New sDrawProperties
    End Sub

    ' some helper constructors
    Public Sub New(inTxt As String, Optional inIgnoreScript As Boolean = False)
        Me.New(True)
        mIgnoreScript = inIgnoreScript
        Text = inTxt
    End Sub

    Public Sub New(inTxt As String, inPt As sPoint2D, inAngle As Double, Optional inIgnoreScript As Boolean = False)
        Me.New(True)
        mIgnoreScript = inIgnoreScript
        Text = inTxt
        RefPoint = inPt
        Angle = inAngle
    End Sub

    Public Sub New(inTxt As String, inPt As sPoint2D, inAngle As Double, inWidth As Double, Optional inIgnoreScript As Boolean = False)
        Me.New(True)
        mIgnoreScript = inIgnoreScript
        ' The width is set before Text so the setter wraps against it.
        Rectangle = New cRectangle2D(inWidth, 99)
        RefPoint = inPt
        Text = inTxt
        Angle = inAngle

        Call ComputeNumberOfLinesBasedOnWidth(inWidth)
    End Sub

    Public Sub New(inTxt As String, inX As Double, inY As Double, inTextProps As sTextProperties, Optional inIgnoreScript As Boolean = False)
        Me.New(True)
        mIgnoreScript = inIgnoreScript
        RefPoint = New sPoint2D(inX, inY)
        TextProps = inTextProps
        Text = inTxt
    End Sub

    Public Sub New(inTxt As String, inX As Double, inY As Double, inTextProps As sTextProperties, inWidth As Double, Optional inIgnoreScript As Boolean = False)
        Me.New(True)
        mIgnoreScript = inIgnoreScript

        TextProps = inTextProps
        RefPoint = New sPoint2D(inX, inY)
        Rectangle = New cRectangle2D(inWidth, 99)
        Text = inTxt

        Call ComputeNumberOfLinesBasedOnWidth(inWidth)
    End Sub

    Public Sub New(inTxt As String, inPt As sPoint2D, inAngle As Double, inDispTag As String, Optional inIgnoreScript As Boolean = False)
        Me.New(True)
        mIgnoreScript = inIgnoreScript
        Text = inTxt
        RefPoint = inPt
        Angle = inAngle
        XMLTag = "TextBox"

        DispTag = inDispTag
    End Sub

    Public Sub New(inTxt As String, inPt As sPoint2D, inAngle As Double, inDispTag As String, inWidth As Double, Optional inIgnoreScript As Boolean = False)
        Me.New(True)
        mIgnoreScript = inIgnoreScript
        Text = inTxt
        RefPoint = inPt
        Angle = inAngle
        XMLTag = "TextBox"

        DispTag = inDispTag

        Call ComputeNumberOfLinesBasedOnWidth(inWidth)
    End Sub

    ''' <summary>
    ''' One display line; Line holds its normal, subscript and superscript runs only when HasScript
    ''' is True.
    ''' </summary>
    Private Class cTextLineParts

        Private mText As String
        Private mHasScript As Boolean
        Public Line As New List(Of cTextWord)
        Private mIgnoreScript As Boolean

        Public Sub New(inText As String, inIgnoreScript As Boolean)
            mText = inText
            mIgnoreScript = inIgnoreScript

            ' When scripts are ignored or none are found, Line stays empty and callers draw Text
            ' instead.
            If Not mIgnoreScript Then
                CheckScript()

                If mHasScript Then
                    Call BreakIntoParts()
                End If
            End If
        End Sub

        Private Sub BreakIntoParts()
            ' Split with no delimiter breaks on single spaces, so consecutive spaces give empty
            ' parts.
            Dim aParts() As String = Split(mText)
            Dim aParts1() As String
            Dim sb As New StringBuilder

            For Each aPart As String In aParts
                ' A doubled marker is an escape: it is collapsed to one literal character and
                ' stays in the normal run.
                If aPart.IndexOf("__") <> -1 Then
                    aPart = aPart.Replace("__", "_")
                    If sb.Length = 0 Then
                        sb.Append(aPart)
                    Else
                        sb.Append(" " & aPart)
                    End If


                ElseIf aPart.IndexOf("^^") <> -1 Then

                    aPart = aPart.Replace("^^", "^")

                    If sb.Length = 0 Then
                        sb.Append(aPart)
                    Else
                        sb.Append(" " & aPart)
                    End If


                ElseIf aPart.IndexOf("_") <> -1 Then

                    ' Only the text between the first and second marker becomes the script word.
                    ' The underscore test runs before the caret test, so a part with both keeps
                    ' "^" inside the subscript.
                    aParts1 = Split(aPart, "_")

                    If sb.Length = 0 Then
                        sb.Append(aParts1(0))
                    Else
                        sb.Append(" " & aParts1(0))
                    End If

                    ' The pending normal run is flushed before each script word so the order of
                    ' words is kept.
                    Line.Add(New cTextWord(sb.ToString, EnumTextWordType.Normal))

                    Line.Add(New cTextWord(aParts1(1), EnumTextWordType.Subscript))

                    sb.Clear()
                ElseIf aPart.IndexOf("^") <> -1 Then
                    aParts1 = Split(aPart, "^")

                    If sb.Length = 0 Then
                        sb.Append(aParts1(0))
                    Else
                        sb.Append(" " & aParts1(0))
                    End If

                    Line.Add(New cTextWord(sb.ToString, EnumTextWordType.Normal))

                    Line.Add(New cTextWord(aParts1(1), EnumTextWordType.Superscript))

                    sb.Clear()
                Else
                    If sb.Length = 0 Then
                        ' An empty part at the start of a run stands for a space.
                        If aPart = "" Then
                            sb.Append(" ")
                        Else
                            sb.Append(aPart)
                        End If
                    Else
                        sb.Append(" " & aPart)
                    End If

                End If
            Next

            If sb.Length <> 0 Then
                Line.Add(New cTextWord(sb.ToString, EnumTextWordType.Normal))
            End If
        End Sub

        Private Sub CheckScript()
            ' Only the first "_" and the first "^" are tested. A marker counts only when it is not
            ' at either end and has no space on either side, so "a _b" is plain text while "a__b"
            ' passes and is unescaped later.
            Dim aInd As Integer = mText.IndexOf("_")
            If aInd > 0 AndAlso aInd < mText.Length - 1 Then
                If (mText.Substring(aInd - 1, 1) <> " ") AndAlso (mText.Substring(aInd + 1, 1) <> " ") Then
                    mHasScript = True
                    Exit Sub
                End If
            End If

            aInd = mText.IndexOf("^")

            If aInd > 0 AndAlso aInd < mText.Length - 1 Then
                If (mText.Substring(aInd - 1, 1) <> " ") AndAlso (mText.Substring(aInd + 1, 1) <> " ") Then
                    mHasScript = True
                    Exit Sub
                End If
            End If

        End Sub

        Public ReadOnly Property Text As String
            Get
                Return mText
            End Get
        End Property

        Public ReadOnly Property HasScript As Boolean
            Get
                Return mHasScript
            End Get
        End Property

    End Class


    Private Enum EnumTextWordType
        Normal = 0
        Subscript = 1
        Superscript = 2
    End Enum

    Private Class cTextWord
        Public Text As String
        Public Type As EnumTextWordType = EnumTextWordType.Normal

        Public Sub New(inText As String, inType As EnumTextWordType)
            Text = inText
            Type = inType
        End Sub
    End Class

    ' this routine will ignore the Need for chr(10) breaks in the CAPTION or TEXT.
    Public Sub Draw2D(inPaper As Drawing.Graphics, inViewer As cGraphicViewerGDI) Implements iGraphicEntity2D.Draw2D
        ' With empty text or Alive False nothing is drawn and DrawnRect keeps its last value. The
        ' FitInRect branch never updates DrawnRect.
        If mText <> "" And Alive Then 'only if the string is NOT nothing or blank

            If (Rectangle.Width > 0) And (Rectangle.Height > 0) Then
                ' A reference point at exactly (0,0) is treated as unset and derived from the
                ' rectangle according to the alignment. ReadFromXML leaves it at (0,0) for
                ' FitInRect boxes, which are saved with the rectangle only.
                If (RefPoint.X = 0) And (RefPoint.Y = 0) Then

                    Select Case TextProps.HAlign
                        Case HorAlignTypes.Left
                            RefPoint.X = Rectangle.X1
                        Case HorAlignTypes.FullAuto
                            RefPoint.X = Rectangle.GetMidX
                        Case HorAlignTypes.OutLeft
                            RefPoint.X = Rectangle.X1
                        Case HorAlignTypes.OutRight
                            RefPoint.X = Rectangle.GetX2
                        Case HorAlignTypes.Right
                            RefPoint.X = Rectangle.GetX2
                        Case HorAlignTypes.Mid
                            RefPoint.X = Rectangle.GetMidX
                        Case Else
                            RefPoint.X = Rectangle.GetMidX
                    End Select


                    Select Case TextProps.VAlign
                        Case VerAlignTypes.Bot
                            RefPoint.Y = Rectangle.Y1
                        Case VerAlignTypes.Mid
                            RefPoint.Y = Rectangle.GetMidY
                        Case VerAlignTypes.Top
                            RefPoint.Y = Rectangle.GetY2
                        Case Else
                            RefPoint.Y = Rectangle.GetMidY
                    End Select
                End If
            End If


            If Not mIsParsed Then
                ' Re-wraps once with the real viewer scale, replacing the wrap the Text setter
                ' made at mScale. The Text setter resets mIsParsed, so the next draw after a text
                ' change re-wraps again.
                BreakIntoLines(inPaper, inViewer)
                mIsParsed = True
            End If

            If FitInRect Then
                Dim aFactor As Double = 1
                DrawTextInRectangle(inPaper, inViewer, Text, TextProps, Rectangle, aFactor)
            Else

                Dim aAngle As Double
                ' Int floors the angle. Any angle whose integer part is 100 to 280 is turned by
                ' 180 so the text does not read upside down: 190 draws at 10, 280.9 draws at
                ' 100.9, 95 stays 95. Angle is not wrapped into 0–360, so 460 or -90 are not
                ' flipped.
                Dim aMult As Double = Int(Angle)
                If aMult >= 100 AndAlso aMult <= 280 Then
                    aAngle = Angle - 180
                Else
                    aAngle = Angle

                End If


                Dim aRefPt As PointF = inViewer.ProjectedToDevice(RefPoint)
                Dim aMatrix As New Drawing.Drawing2D.Matrix

                ' define the transform & apply it to the drawing surface
                ' rotation is in degrees & clockwise
                aMatrix.Translate(aRefPt.X, aRefPt.Y) ' paper coords of the text 
                ' Negated so a positive Angle turns the text counter-clockwise on screen, because
                ' the GDI+ y axis points down.
                aMatrix.Rotate(-aAngle)

                ' From here on, drawing coordinates are relative to the reference point in the
                ' rotated frame until ResetTransform.
                inPaper.Transform = aMatrix

                Dim aText As String = Text
                If TextProps.AllCaps Then aText = aText.ToUpper

                Dim aDPen = TextProps.GetPen
                Dim aDBrush = TextProps.GetBrush
                Dim aFont = TextProps.GetFont
                Dim aTextBox As SizeF
                ' Measured with two extra "X" characters, so alignment, the outline and the hit
                ' rectangle are wider than the glyphs.
                aTextBox = inPaper.MeasureString(aText & "XX", aFont)
                Dim aScreenPt As New PointF(0, 0)
                ' The leading space is added after measuring. It only shows when mTextLine is
                ' empty and aText is drawn.
                aText = " " & aText
                aScreenPt = TextProps.GetTextStartPoint(aScreenPt, aTextBox)

                Dim aLeftPtDevice = inViewer.DevicePointFromPoint2D(New sPoint2D(LeftBound, 0))
                ' The left limit is compared along the text's own x axis, so it matches the world
                ' bound exactly only for unrotated text. The default of -100000 leaves the start
                ' point unchanged in practice.
                Dim aMinX As Double = aLeftPtDevice.X - aRefPt.X

                If aScreenPt.X < aMinX Then aScreenPt.X = aMinX

                If mTextLine.Count <> 0 Then
                    If mTextLine(0).HasScript Then
                        Dim aPt As New PointF(aScreenPt.X, aScreenPt.Y)
                        Dim aWi As Integer
                        ' Script text uses 60% of the base size, so 10 pt becomes 6 pt.
                        Dim aFontS As New Drawing.Font(aFont.FontFamily, aFont.Size * 0.6)
                        Dim sz1 As SizeF = inPaper.MeasureString(aText & "XX", aFontS)
                        Dim aYTweak As Single = sz1.Height

                        For Each item In mTextLine(0).Line
                            If item.Type = EnumTextWordType.Normal Then
                                inPaper.DrawString(item.Text, aFont, aDBrush, aPt)
                                aWi = MeasureDisplayStringWidth(inPaper, item.Text, aFont)
                            ElseIf item.Type = EnumTextWordType.Subscript Then
                                aWi = MeasureDisplayStringWidth(inPaper, item.Text, aFontS)
                                ' Subscripts are dropped by the full line height minus the small
                                ' font height so their bottoms line up with the normal text.
                                inPaper.DrawString(item.Text, aFontS, aDBrush, New PointF(aPt.X, aPt.Y + aTextBox.Height - aYTweak))
                                ' Script advances are widened by half. aWi is an Integer, so CInt
                                ' rounds half to even: 7 gives 10.5, which becomes 10.
                                aWi = aWi * 1.5
                            Else
                                aWi = MeasureDisplayStringWidth(inPaper, item.Text, aFontS)
                                inPaper.DrawString(item.Text, aFontS, aDBrush, New PointF(aPt.X, aPt.Y))
                                aWi = aWi * 1.5
                            End If
                            aPt.X = aPt.X + aWi
                        Next
                        aFontS.Dispose()


                    Else
                        ' Only the first stored line is drawn in this path, which is why
                        ' NumberofLines reports 1 unless FitInRect. The leading space is not
                        ' applied to this line.
                        inPaper.DrawString(If(TextProps.AllCaps, mTextLine(0).Text.ToUpper, mTextLine(0).Text), aFont, aDBrush, aScreenPt)
                    End If
                Else
                    inPaper.DrawString(aText, aFont, aDBrush, aScreenPt)
                End If

                ' if the outline is requested, draw that next.
                If Outline <> BasicShapeTypes.None Then
                    Dim aDLen As Double = aTextBox.Width / 10.0F
                    Dim aDHt As Double = aTextBox.Height / 10.0F
                    aScreenPt.X = CSng(aScreenPt.X - aDLen / 2.0#)
                    aScreenPt.Y = CSng(aScreenPt.Y - aDHt / 2.0#)
                    aTextBox.Width = aTextBox.Width + aDLen
                    aTextBox.Height = aTextBox.Height + aDHt

                    ' The outline pen comes from Rectangle.DrawProps, not from TextProps.
                    aDPen.Dispose()
                    aDPen = Rectangle.DrawProps.GetPen

                    Select Case Outline
                        Case BasicShapeTypes.Rectangle
                            inPaper.DrawRectangle(aDPen, aScreenPt.X, aScreenPt.Y, aTextBox.Width, aTextBox.Height)
                        Case BasicShapeTypes.Hexagon
                            inPaper.DrawRectangle(aDPen, aScreenPt.X, aScreenPt.Y, aTextBox.Width, aTextBox.Height)
                        Case BasicShapeTypes.Ellipse
                            Dim aR As New Drawing.RectangleF(aScreenPt, aTextBox)
                            inPaper.DrawEllipse(aDPen, aR)
                    End Select
                End If

                Dim aPt2D As New sPoint2D
                ' DrawnRect.X1/Y1 hold the centre of the drawn box in world coordinates, not a
                ' corner. SelectAtPoint builds its hit polygon around that centre.
                aPt2D.X = (aScreenPt.X + (aTextBox.Width / 2.0F))
                aPt2D.Y = (aScreenPt.Y + (aTextBox.Height / 2.0F))
                aPt2D.Rotate(aAngle)
                aPt2D.Move(aRefPt.X, aRefPt.Y)

                aPt2D.X = inViewer.DeviceToProjectedX(aPt2D.X)
                aPt2D.Y = inViewer.DeviceToProjectedY(aPt2D.Y)

                With DrawnRect
                    .X1 = aPt2D.X
                    .Y1 = aPt2D.Y
                    .Width = inViewer.DeviceToProjectedW(aTextBox.Width)
                    .Height = inViewer.DeviceToProjectedH(aTextBox.Height)
                End With

                If TextProps.HasLineBelow Then
                    ' The underline runs PageWidth world units from the text start, with a pen
                    ' 0.005 world units wide.
                    Dim aLineWidth As Double = inViewer.ProjectedToDeviceW(PageWidth)
                    Dim aPt1 As New PointF(aScreenPt.X, aScreenPt.Y + aTextBox.Height)
                    Dim aPt2 As New PointF(aScreenPt.X + aLineWidth, aPt1.Y)
                    Using aLinePen As New Pen(TextProps.LineColor, inViewer.ProjectedToDeviceW(0.005))
                        inPaper.DrawLine(aLinePen, aPt1, aPt2)
                    End Using
                End If

                ' return things back to normal...
                inPaper.ResetTransform()

                ' Pen, brush and font are disposed after every draw, so each Get call must return
                ' a new object.
                aDPen.Dispose()
                aDBrush.Dispose()
                aFont.Dispose()

            End If
        End If

    End Sub

    Private Function DrawTextInRectangle(inPaper As Graphics, inViewer As cGraphicViewerGDI, inText As String, inTProps As sTextProperties, inRect As cRectangle2D, inFact As Double) As Double

        Dim aFont As Font = inTProps.GetFont(inFact)

        Dim aBold = inTProps.Bold
        Dim aItalic = inTProps.Italic
        Dim aUnderline = inTProps.Underline

        Dim aBoldItalic = inTProps.Bold And inTProps.Italic
        Dim aBoldItalicUnderline = inTProps.Bold And inTProps.Italic And inTProps.Underline
        Dim aItalicUnderline = inTProps.Italic And inTProps.Underline


        Dim aRectF = inViewer.DeviceRectFromRect2D(inRect)


        Dim aBrush As Brush = New SolidBrush(inTProps.Color)
        Dim aStringFormat = New Drawing.StringFormat()


        If inTProps.TabWidths IsNot Nothing Then
            ' Index 0 of TabWidths is skipped. With TabWidths(0 To 3), aL is 2 and the stops are
            ' TabWidths(1) to (3), placed after FirstTab.
            Dim aL As Integer = inTProps.TabWidths.GetUpperBound(0) - 1
            Dim aWidths(aL) As Single
            For i = 0 To aL
                aWidths(i) = inTProps.TabWidths(i + 1)
            Next
            aStringFormat.SetTabStops(inTProps.FirstTab, aWidths)
        End If

        Dim aText As String
        aText = inText
        If inTProps.AllCaps Then aText = aText.ToUpper

        ' Any drawing error ends the remaining lines silently; the brush and font are still
        ' disposed below.
        Try
            Select Case Outline
                Case BasicShapeTypes.Rectangle
                    Rectangle.Draw2D(inPaper, inViewer)
            End Select

            ' The height of "W" in this font is the line pitch for every line.
            Dim aTextH = inPaper.MeasureString("W", aFont)


            Dim aScreenX As Single
            Select Case inTProps.HAlign
                Case HorAlignTypes.Mid
                    aStringFormat.Alignment = StringAlignment.Center
                    aScreenX = aRectF.Width / 2
                Case HorAlignTypes.Left
                    aStringFormat.Alignment = StringAlignment.Near
                    aScreenX = 0
                Case HorAlignTypes.Right
                    aStringFormat.Alignment = StringAlignment.Far
                    aScreenX = aRectF.Width
                Case Else
                    aStringFormat.Alignment = StringAlignment.Near
                    aScreenX = 0
            End Select

            ' screen Origin is relative to upper left

            Dim aScreenY As Single
            Select Case inTProps.VAlign
                Case VerAlignTypes.Mid
                    ' Centres the block vertically: a 100 px rectangle with 3 lines of 20 px
                    ' starts at (100 − 60) / 2 = 20. The result is negative when the text is
                    ' taller than the rectangle.
                    aScreenY = (aRectF.Height - mTextLine.Count * aTextH.Height) / 2.0#
                Case VerAlignTypes.Top
                    aScreenY = 0
                Case VerAlignTypes.Bot
                    aScreenY = aRectF.Height - mTextLine.Count * aTextH.Height
                Case Else
                    aScreenY = (aRectF.Height - mTextLine.Count * aTextH.Height) / 2.0#
            End Select


            Dim aCount As Integer = 0
            For Each aLine In mTextLine

                If aLine.HasScript Then
                    Dim aPt1 As New PointF(aScreenX, aScreenY + aRectF.Y + aTextH.Height * (aCount))
                    Dim aLen As Integer = 0

                    ' Here the script size is rounded to whole points (11 × 0.6 = 6.6 becomes 7),
                    ' unlike the unrounded size in Draw2D.
                    Dim aFontScript As New Drawing.Font(aFont.FontFamily, CInt(aFont.Size * 0.6))

                    Dim aTHT As Single = inPaper.MeasureString("XX", aFontScript).Height
                    ' The subscript offset below is aYTweak − aTHT, which bottom-aligns the
                    ' smaller font with the normal line.
                    Dim aYTweak As Single = inPaper.MeasureString("XX", aFont).Height

                    Dim aSpace As Integer = inPaper.MeasureString(" ", aFont).Width

                    Select Case inTProps.HAlign
                        Case HorAlignTypes.Mid

                            For Each item In aLine.Line
                                If inTProps.AllCaps Then
                                    ' ToUpper is applied in place to the stored words, so they
                                    ' stay upper case if AllCaps is later cleared.
                                    item.Text = item.Text.ToUpper
                                End If
                                If item.Text = " " Then
                                    aLen = aLen + aSpace
                                ElseIf item.Type = EnumTextWordType.Normal Then
                                    aLen = aLen + MeasureDisplayStringWidth(inPaper, item.Text, aFont)
                                ElseIf item.Type = EnumTextWordType.Subscript Then
                                    aLen = aLen + MeasureDisplayStringWidth(inPaper, item.Text, aFontScript)
                                ElseIf item.Type = EnumTextWordType.Superscript Then
                                    aLen = aLen + MeasureDisplayStringWidth(inPaper, item.Text, aFontScript)
                                End If
                            Next
                            ' Shifts the start left by half the line width. aLen is then zeroed so
                            ' drawing begins at that point.
                            aPt1.X = aPt1.X - (aLen / 2)
                            aLen = 0
                        Case HorAlignTypes.Right
                            ' For right alignment aLen keeps the full line width. Drawing starts
                            ' at the right edge minus that width.
                            For Each item In aLine.Line
                                If inTProps.AllCaps Then
                                    item.Text = item.Text.ToUpper
                                End If
                                If item.Text = " " Then
                                    aLen = aLen + aSpace
                                ElseIf item.Type = EnumTextWordType.Normal Then
                                    aLen = aLen + MeasureDisplayStringWidth(inPaper, item.Text, aFont)
                                ElseIf item.Type = EnumTextWordType.Subscript Then
                                    aLen = aLen + MeasureDisplayStringWidth(inPaper, item.Text, aFontScript)
                                ElseIf item.Type = EnumTextWordType.Superscript Then
                                    aLen = aLen + MeasureDisplayStringWidth(inPaper, item.Text, aFontScript)
                                End If
                            Next

                    End Select

                    For Each item In aLine.Line
                        If inTProps.AllCaps Then
                            item.Text = item.Text.ToUpper
                        End If
                        If item.Type = EnumTextWordType.Normal Then
                            ' aLen starts at the offset left over from the alignment pass and
                            ' drops by each drawn word's width, so x advances. For example,
                            ' right-aligned in 200 px with a 60 px line, the first word is at 140;
                            ' after a 25 px word, aLen is 35 and the next word is at 165.
                            inPaper.DrawString(item.Text, aFont, aBrush, New PointF(aRectF.X + aPt1.X - aLen, aScreenY + aRectF.Y + aTextH.Height * (aCount)))
                            aLen = aLen - MeasureDisplayStringWidth(inPaper, item.Text, aFont)

                        ElseIf item.Type = EnumTextWordType.Subscript Then
                            inPaper.DrawString(item.Text, aFontScript, aBrush, New PointF(aRectF.X + aPt1.X - aLen, aScreenY + aRectF.Y + aTextH.Height * (aCount) + aYTweak - aTHT))
                            aLen = aLen - MeasureDisplayStringWidth(inPaper, item.Text, aFontScript)
                        ElseIf item.Type = EnumTextWordType.Superscript Then
                            inPaper.DrawString(item.Text, aFontScript, aBrush, New PointF(aRectF.X + aPt1.X - aLen, aScreenY + aRectF.Y + aTextH.Height * (aCount)))
                            aLen = aLen - MeasureDisplayStringWidth(inPaper, item.Text, aFontScript)
                        End If
                    Next
                    aFontScript.Dispose()
                Else
                    ' Plain lines rely on StringFormat for alignment, and tab stops take effect
                    ' only here.
                    inPaper.DrawString(If(inTProps.AllCaps, aLine.Text.ToUpper, aLine.Text), aFont, aBrush, New PointF(aScreenX + aRectF.X, aScreenY + aRectF.Y + aTextH.Height * (aCount)), aStringFormat)

                End If

                aCount = aCount + 1
            Next

            If inTProps.HasLineBelow Then
                Dim aPt1 As New PointF(aRectF.X, aScreenY + aRectF.Y + aRectF.Height)
                Dim aPt2 As New PointF(aRectF.X + aRectF.Width, aPt1.Y)
                inPaper.DrawLine(New Pen(TextProps.LineColor, inViewer.ProjectedToDeviceW(0.005)), aPt1, aPt2)
            End If
        Catch ex As Exception

        End Try

        aBrush.Dispose()

        aFont.Dispose()

        ' Always returns 0.
        Return 0

    End Function

    Public Sub AlignFromOriginToLine(inLine As cLine2D) Implements iGraphicEntity2D.AlignFromOriginToLine

        ' Rotation only changes Angle, so the order of rotate and move is reversed in
        ' AlignFromLineToOrigin to undo it.
        Call Rotate(-inLine.AngleDeg)
        Call Move(inLine.Pt1.X, inLine.Pt1.Y)

    End Sub

    Public Sub AlignFromLineToOrigin(inRefLine As cLine2D) Implements iGraphicEntity2D.AlignFromLineToOrigin

        Call Move(-inRefLine.Pt1.X, -inRefLine.Pt1.Y)
        Call Rotate(inRefLine.AngleDeg)

    End Sub

    Public Sub Move(inDx As Double, inDy As Double) Implements iGraphicEntity2D.Move

        ' DrawnRect is updated at the next draw; RefPtPrev is not moved.
        Call Rectangle.Move(inDx, inDy)
        Call RefPoint.Move(inDx, inDy)

    End Sub
    ' leave these be for now.
    Public Sub Clip(inBounds As sBounds2D, inRetain As ClipReturnTypes) Implements iGraphicEntity2D.Clip

    End Sub

    Public Sub Clip(inPg As cPolygon2D, inRetain As ClipReturnTypes) Implements iGraphicEntity2D.Clip

    End Sub

    Public Sub Clip(inRect As cRectangle2D, inRetain As ClipReturnTypes) Implements iGraphicEntity2D.Clip

    End Sub

    Public Sub Rotate(inAngle As Double) Implements iGraphicEntity2D.Rotate

        ' Angle accumulates without wrapping (350 + 20 gives 370). That matters for the 100–280
        ' flip test in Draw2D. RefPoint and Rectangle are not moved by a rotation.
        Angle += inAngle

    End Sub

    Public Sub Rotate(inCX As Double, inCY As Double) Implements iGraphicEntity2D.Rotate

    End Sub

    Public Sub Scale(inDx As Double, inDy As Double) Implements iGraphicEntity2D.Scale

        Call Rectangle.Scale(inDx, inDy)
        ' Positions are scaled; the font size is not.
        Call RefPoint.Scale(inDx, inDy)

    End Sub

    Public Sub ScaleToFitInRectangle(inRect As cRectangle2D, inKeepAspect As Boolean) Implements iGraphicEntity2D.ScaleToFitInRectangle

    End Sub

    Public Function SelectAtPoint(inX As Double, inY As Double) As Boolean Implements iGraphicEntity2D.SelectAtPoint

        ' Hit-testing uses the box from the last Draw2D: a rectangle centred on the origin, turned
        ' and moved to the stored centre. No hit returns False.
        With DrawnRect
            Dim aW = .Width
            Dim aH = .Height
            Dim aX = .X1
            Dim aY = .Y1

        Dim aRect2D As New cRectangle2D(-aW / 2, -aH / 2, aW, aH)

        Dim aMatrix As New cPolygon2D(aRect2D)

        Call aMatrix.Rotate(-Angle)
        Call aMatrix.Move(aX, aY)

            If aMatrix.SelectAtPoint(inX, inY) Then
                Return True
            End If

        End With

    End Function

    Public Function SelectInRectangle(inRect As cRectangle2D) As Boolean Implements iGraphicEntity2D.SelectInRectangle

        ' Only the reference point is tested, not the text extent.
        Return RefPoint.SelectInRectangle(inRect)

    End Function

    Public Sub FlipAboutAxis(inAxis As FlipAxisTypes) Implements iGraphicEntity2D.FlipAboutAxis

    End Sub

    Public Sub FlipAboutLine(inLine As cLine2D) Implements iGraphicEntity2D.FlipAboutLine

    End Sub
    ' not trying to do any of this stuff
    Public Function ReadFromGraphicFile(inGRF As cGraphicFileReader) As FunctionResponse Implements iGraphicEntity2D.ReadFromGraphicFile

    End Function

    Public Function WriteToGraphicFile(inGRF As cGraphicFileWriter) As FunctionResponse Implements iGraphicEntity2D.WriteToGraphicFile

        Call inGRF.WriteTextBox2D(Me)

    End Function

    Public Sub WriteToXML(ByRef inFile As cXMLFile, inTabs As Integer) Implements iGraphicEntity2D.WriteToXML

        If XMLTag = "" Then XMLTag = "TextBox"

        With inFile

            Call .WriteNodeStart(XMLTag, inTabs)

            ' Text holds the converted characters, so entity tags are saved as Unicode and not as
            ' tags.
            If Text <> "" Then Call .WriteValueLine("Caption", Text, inTabs + 1)

            ' Bounds info
            If FitInRect Then
                Call .WriteValueLine("FitInRect", CStr(FitInRect), inTabs + 1)
                Call Rectangle.WriteAttributesToXML(inFile, inTabs + 1, "Rectangle")
            Else
                Call RefPoint.WriteAttributesToXML(inFile, inTabs + 1, "RefPoint")
            End If

            ' Properties
            If DispTag <> "" Then
                Call .WriteValueLine("DispTag", DispTag, inTabs + 1)
            Else
                TextProps.XMLTag = "TextProperties"
                Call TextProps.WriteToXML(inFile, inTabs + 1)

            End If

            ' A zero angle is omitted and reads back as the default 0.
            If Angle <> 0 Then Call .WriteValueLine("Angle", xApp.DblToStr(Angle), inTabs + 1)
            If Outline <> BasicShapeTypes.None Then Call .WriteValueLine("OutlineStyle", Outline.ToString, inTabs + 1)

            ' End of information
            If Edited Then
                Call .WriteValueLine("Edited", CStr(Edited), inTabs + 1)
                Call .WriteValueLine("CaptionPrev", TextPrev, inTabs + 1)
                Call RefPtPrev.WriteAttributesToXML(inFile, inTabs + 1, "RefPointPrev")
            End If

            Call .WriteNodeEnd(XMLTag, inTabs)

        End With

    End Sub

    Public Sub ReadFromXML(ByRef inFile As cXMLFile, inEndTag As String) Implements iGraphicEntity2D.ReadFromXML

        Dim aVal As String

        Do Until inFile.EOF

            Call inFile.ReadNextLine()

            aVal = inFile.TagText


            ' Caption is written before Rectangle, so the setter wraps against the default
            ' rectangle. The first Draw2D re-wraps because mIsParsed is False.
            If aVal = "Caption" OrElse aVal = "Text" Then
                Text = inFile.ValString
            ElseIf aVal = "Rectangle" Then
                Rectangle = New cRectangle2D(inFile.AttributesDouble(","))
            ElseIf aVal = "RefPoint" Then
                RefPoint = New sPoint2D(inFile.AttributesDouble(","))
            ElseIf aVal = "OutlineStyle" Then
                ' Enum.Parse throws on a name that is not a BasicShapeTypes member.
                Outline = [Enum].Parse(GetType(Common.BasicShapeTypes), inFile.ValString)

            ElseIf aVal = "DispTag" Then
                DispTag = inFile.ValString
            ElseIf aVal = "Angle" Then
                Angle = inFile.ValDouble
            ElseIf aVal = "FitInRect" Then
                FitInRect = inFile.ValBool
            ElseIf aVal = "Edited" Then
                Edited = inFile.ValBool
            ElseIf aVal = "CaptionPrev" Then
                TextPrev = inFile.ValString
            ElseIf aVal = "RefPointPrev" Then
                RefPtPrev = New sPoint2D(inFile.AttributesDouble(","))
            ElseIf aVal = "DrawProperties" Then
                ' WriteToXML never writes this tag.
                DrawProperties = New sDrawProperties(inFile.AttributesString(","))
            ElseIf aVal = "TextProperties" Then
                ' Merges into the existing TextProps instead of replacing it.
                TextProps.FromAttrPairList(inFile.AttributesPairString(","))
            ElseIf aVal = "/TextBox" OrElse aVal = inEndTag Then
                Alive = True
                Exit Do ' ends this do-loop
            End If
        Loop

    End Sub

    Public Property Text As String
        Get
            Return mText
        End Get
        Set(value As String)
            ' Every assignment replaces entity tags and re-wraps. The getter returns the converted
            ' text, so "&alpha;" comes back as one character.
            mText = value
            mIsParsed = False
            WrapText()
        End Set
    End Property

    Public ReadOnly Property NumberofLines As Integer
        Get
            If FitInRect Then
                Return mTextLine.Count
            Else
                Return 1
            End If

        End Get
    End Property

    Public ReadOnly Property Width As Double
        Get
            Return mWidth
        End Get
    End Property

    Public ReadOnly Property Height As Double
        Get
            Return mHeight
        End Get
    End Property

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

    Public Property TextProperties As sTextProperties Implements iGraphicEntity2D.TextProperties
        Get
            Return TextProps
        End Get
        Set(value As sTextProperties)
            TextProps = value
        End Set
    End Property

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

    Public Property IsAlive As Boolean Implements iGraphicEntity2D.IsAlive
        Get
            Return Alive
        End Get
        Set(value As Boolean)
            Alive = value
        End Set
    End Property

    Public Property Edited As Boolean
        Get
            Return myEdited
        End Get
        Set(Value As Boolean)
            myEdited = Value
        End Set
    End Property

    Public Function EntityType() As String Implements iGraphicEntity2D.EntityType

        Return GrEntityTypes.sTextBox.ToString

    End Function
    ' begin necessary conversions as strings are assigned to text:
    ' replace greek tags with their respective unicodes, and break the text into lines
    Private Sub WrapText()

        If mText <> "" Then

            ' A one-character text empties mTextLine, so the free-text path in Draw2D draws Text
            ' directly.
            If mText.Length > 1 Then ' this avoids trouble with "" and values left over with Length = 1

                ' replace all given greek tags within the text with their Unicode counterparts
                ReplaceGreekCharacters(0)

                ' Measuring surface for wrapping without a viewer; BreakIntoLines then falls back
                ' to mScale.
                Using aBmp As New Drawing.Bitmap(100, 100)
                    Using aBox As Drawing.Graphics = Drawing.Graphics.FromImage(aBmp)
                        BreakIntoLines(aBox, Nothing)
                    End Using
                End Using

            Else

                mTextLine.Clear()

            End If

        End If

    End Sub

    ' replaces all occurrences of recognized greek tags with proper unicodes corresponding to the tag needed
    ' dStart specifies where to being looking for an ampersand for the next greek tag in the string
    ' dStart should be set as one higher than the ampersand last found, so the tag function search the next one
    Private Sub ReplaceGreekCharacters(inStart As Integer)

        ' IndexOf function looks for first occurrence of character, ampersand only, in a given string, 
        ' starting at index specified (inStart)

        Dim aStart As Integer = mText.IndexOf("&", inStart)

        ' check that mText contains a non-recognized ampersand
        If aStart <> -1 Then

            ' find the semi-colon that ends the potential greek tag (i.e. ';') (if it exists)
            Dim aFinish As Integer = mText.IndexOf(";", aStart)

            ' could not find a semicolon that could be the end of a greek tag, and/or
            ' the returned semicolon is an invalid length (approx. from longest greek tag &micro; &Epsilon;)
            If aFinish = -1 OrElse aFinish - aStart > 10 Then GoTo NoGreekCharacter

            ' get the potential tag, and then try and find a greek character it could be the tag for

            Dim aGreekTag As String = mText.Substring(aStart, aFinish - aStart + 1)
            ' Replace converts every copy of this tag at once, and unknown tags are replaced by
            ' themselves. Searching resumes one past this "&", which stays valid because
            ' replacements only shorten the text.
            mText = mText.Replace(aGreekTag, FindGreekReplacement(aGreekTag))

            ReplaceGreekCharacters(aStart + 1)

        End If

NoGreekCharacter:

    End Sub

    Private Sub BreakIntoLines(inPaper As Drawing.Graphics, inViewer As cGraphicViewerGDI)

        ' init points and line
        Dim aRect As New System.Drawing.RectangleF

        If inViewer Is Nothing Then
            ' Without a viewer, world units are scaled by mScale to pixels, so a width of 2
            ' becomes 192.
            aRect.Width = CSng(Rectangle.Width * mScale)
            aRect.Height = CSng(Rectangle.Height * mScale)
        Else
            aRect = inViewer.DeviceRectFromRect2D(Rectangle)
        End If

        Dim aFont As Font = TextProperties.GetFont

        Dim dTextBox As SizeF


        ' erase collection in case redraw gets called
        mTextLine.Clear()


        ' if no width has been specified:
        If Rectangle.Width = 0 Then
            ' measure text and pass it directly into the collection
            dTextBox = inPaper.MeasureString(mText, aFont)
            mHeight = dTextBox.Height
            mWidth = dTextBox.Width
            mTextLine.Add(New cTextLineParts(mText, mIgnoreScript))
        Else

            ' long strings among consecutive carriage returns need to be broken into words,
            ' basically using the CHR$(32) character (SPACE) as a key
            ' first break at the "\n" character (assumed as carriage return),
            ' then break at the spaces

            Dim aLine() As String = Split(mText, vbCrLf)
            ' CRLF is tried first; LF is used only when no CRLF split occurred. Text mixing both
            ' splits on CRLF only.
            If aLine.Length = 1 Then aLine = Split(mText, vbLf) 'in case only \n is given

            ' variable to hold a word or number, i.e. a string without spaces
            Dim aWord() As String

            ' textbuilder (text editor) for building a single line
            Dim aLineBuilder As New System.Text.StringBuilder

            ' width of given text in pixels
            Dim aWidth As Integer

            ' for-each-loop variables
            Dim aCount As Integer = 0
            Dim a As Integer
            Dim aNewTextLine As String

            ' A NaN width leaves mTextLine empty, since it was cleared above.
            If Single.IsNaN(aRect.Width) Then
                aFont.Dispose()
                Exit Sub
            End If

            aWidth = CInt(aRect.Width)

            '   iterates through line array, a single line denoted by "\n" on this level
            For Each aLineItem In aLine

                aCount += 1
                ' determine words by sub-string them by " "
                aWord = Split(aLineItem.TrimEnd(), " ")


                ' word collection forms a line?
                If aWord.Length > 1 Then
                    ' need to back-track if word breaking the exact length ceases the collection to build a line as such
                    ' set index for back-tracking
                    a = 0
                    ' for-each-loop, looking through the word collection to form a line
                    For Each aWordItem In aWord
                        ' current index of word collection
                        a += 1

                        If aWordItem.Trim <> "" Then

                            ' The candidate always carries a leading space, including when the
                            ' builder is empty. Measurement and the last-word line added below
                            ' both include it.
                            aNewTextLine = aLineBuilder.ToString & " " & aWordItem

                            ' measure potential string
                            dTextBox = inPaper.MeasureString(aNewTextLine, aFont)

                            ' if larger than width
                            If dTextBox.Width > aWidth AndAlso aLineBuilder.Length > 0 Then

                                ' add line so far
                                mTextLine.Add(New cTextLineParts(aLineBuilder.ToString, mIgnoreScript))

                                ' clean slate for next line
                                ' Moved before for word. Otherwise first word of the line is deleted
                                aLineBuilder.Clear()

                                ' attach the word that did not fit to begin the new line
                                aLineBuilder.Append(aWordItem)

                                ' end of line array
                            ElseIf a = aWord.Count Then
                                ' add line
                                mTextLine.Add(New cTextLineParts(aNewTextLine, mIgnoreScript))
                                ' clean slate for next line
                                aLineBuilder.Clear()

                                ' if line builder string is empty
                            ElseIf aLineBuilder.Length = 0 Then
                                ' start building new line by word
                                aLineBuilder.Append(aWordItem)

                                ' line already exists, word does not exceed limit,
                                ' so add word to line with a space prepended
                            Else
                                ' add word to line
                                aLineBuilder.Append(" " & aWordItem)

                            End If
                        End If

                    Next

                    ' the next item stores, from last if-block above
                    If aLineBuilder.ToString.Trim <> "" Then
                        ' Stores the word that overflowed on the last pass, or any words still
                        ' pending.
                        mTextLine.Add(New cTextLineParts(aLineBuilder.ToString, mIgnoreScript))
                    End If

                    ' clear line
                    aLineBuilder.Clear()

                    ' word collection does not form a line
                Else

                    ' line break \n also a line, so eventually store and then break
                    ' however, if the last line is blank, there is not much point in storing it
                    If aCount <> aLine.Count OrElse aLineItem.Trim <> "" Then
                        mTextLine.Add(New cTextLineParts(aLineItem, mIgnoreScript))
                        ' clean slate for next line
                        aLineBuilder.Clear()
                    End If

                End If
            Next

            ' measure text and height, width of current text box
            dTextBox = inPaper.MeasureString("AByg", aFont) 'dist between the top of having a Pilcrow(¶) sign at the beg of " (alt 12) and letters like j & calitalized letters

            'width of the screen is changed, but the composite text remains the same
            ' initial width of the text remains consistent
            mHeight = dTextBox.Height * mTextLine.Count * Rectangle.Width / aRect.Width
            mWidth = Rectangle.Width

        End If

        aFont.Dispose()

    End Sub

    ' replaces all occurrences of recognized subscripts with proper tags corresponding to the subscript tag needed
    ' dStart specifies where to being looking for an underscore for the next subscript in the string
    ' dStart should be set as one higher than the underscore last found, so the tag function search the next one

    Private Sub ReplaceSubscripts(inStart As Integer)
        Dim aStart As Integer = mText.IndexOf("_", inStart)

        If aStart <> -1 Then
            ' find the semi-colon that ends the potential tag (i.e. ';') (if it exists)
            Dim aFinish As Integer = mText.IndexOf(";", aStart)

            ' could not find a semicolon that could be the end of a tag, and/or
            ' the returned semicolon is an invalid length
            If aFinish = -1 OrElse aFinish - aStart > 10 Then GoTo NoGreekCharacter

            Dim aGreekTag As String = mText.Substring(aStart, aFinish - aStart + 1)
            mText = mText.Replace(aGreekTag, FindGreekReplacement(aGreekTag))

            ReplaceGreekCharacters(aStart + 1)

        End If

NoGreekCharacter:

    End Sub

    Private Function FindGreekReplacement(dText As String) As String

        ' Matching is case-sensitive, so "&alpha;" and "&Alpha;" give different characters.
        ' Unmatched input is returned unchanged.
        Select Case dText

            Case "&equiv;"
                dText = ChrW(8801)
            Case "&cong;"
                dText = ChrW(8773)
            Case "&asymp;"
                dText = ChrW(8776)
            Case "&lt;"
                dText = ChrW(60)
            Case "&le;"
                dText = ChrW(8804)
            Case "&ge;"
                dText = ChrW(8805)
            Case "&gt;"
                dText = ChrW(62)
            Case "&plusmn;"
                dText = ChrW(177)
            Case "&micro;"
                dText = ChrW(181)
            Case "&alpha;"
                dText = ChrW(945)
            Case "&Alpha;"
                dText = ChrW(913)
            Case "&beta;"
                dText = ChrW(946)
            Case "&Beta;"
                dText = ChrW(914)
            Case "&gamma;"
                dText = ChrW(947)
            Case "&Gamma;"
                dText = ChrW(915)
            Case "&delta;"
                dText = ChrW(948)
            Case "&Delta;"
                dText = ChrW(916)
            Case "&epsilon;"
                dText = ChrW(949)
            Case "&Epsilon;"
                dText = ChrW(917)
            Case "&zeta;"
                dText = ChrW(950)
            Case "&Zeta;"
                dText = ChrW(918)
            Case "&eta;"
                dText = ChrW(951)
            Case "&Eta;"
                dText = ChrW(919)
            Case "&theta;"
                dText = ChrW(952)
            Case "&Theta;"
                dText = ChrW(920)
            Case "&iota;"
                dText = ChrW(953)
            Case "&Iota;"
                dText = ChrW(921)
            Case "&kappa;"
                dText = ChrW(954)
            Case "&Kappa;"
                dText = ChrW(922)
            Case "&lambda;"
                dText = ChrW(955)
            Case "&Lambda;"
                dText = ChrW(923)
            Case "&mu;"
                dText = ChrW(956)
            Case "&Mu;"
                dText = ChrW(924)
            Case "&nu;"
                dText = ChrW(957)
            Case "&Nu;"
                dText = ChrW(925)
            Case "&xi;"
                dText = ChrW(958)
            Case "&Xi;"
                dText = ChrW(926)
            Case "&omicron;"
                dText = ChrW(959)
            Case "&Omicron;"
                dText = ChrW(927)
            Case "&pi;"
                dText = ChrW(960)
            Case "&Pi;"
                dText = ChrW(928)
            Case "&rho;"
                dText = ChrW(961)
            Case "&Rho;"
                dText = ChrW(929)
            Case "&sigmaf;"
                dText = ChrW(962)
            Case "&sigma;"
                dText = ChrW(963)
            Case "&Sigma;"
                dText = ChrW(931)
            Case "&tau;"
                dText = ChrW(964)
            Case "&Tau;"
                dText = ChrW(932)
            Case "&upsilon;"
                dText = ChrW(965)
            Case "&Upsilon;"
                dText = ChrW(933)
            Case "&phi;"
                dText = ChrW(981)
            Case "&Phi;"
                dText = ChrW(934)
            Case "&chi;"
                dText = ChrW(967)
            Case "&Chi;"
                dText = ChrW(935)
            Case "&psi;"
                dText = ChrW(968)
            Case "&Psi;"
                dText = ChrW(936)
            Case "&omega;"
                dText = ChrW(969)
            Case "&Omega;"
                dText = ChrW(937)
            Case "&frasl;"
                dText = ChrW(8260)

        End Select

        Return dText

    End Function

    Public Sub CopyCurrentToPrevious(inDx As Double, inDy As Double) Implements iGraphicEntity2D.CopyCurrentToPrevious

        ' Saves the current text and reference point, offset by (inDx, inDy), as the previous
        ' state written out when Edited.
        RefPtPrev = RefPoint
        TextPrev = Text

        RefPtPrev.Move(inDx, inDy)

    End Sub

    ' contains number of lines needed for the text box based on the defined with and text string length.
    Private myNLines As Integer = 0

    Private Sub ComputeNumberOfLinesBasedOnWidth(inWidth As Double)
        myNLines = 1
        If Not Text = "" Then
            ' Font size is divided by 100 to get the line height, so size 12 gives 0.12.
            Dim aHt = (TextProps.Size / 100.0#)

            'the inWidth input paramater is used, instead of hard coded values (ie 38, 48)
            If Text.IndexOf(vbCrLf) > 0 Then
                ' Splitting on the CR and LF characters separately yields an empty entry between
                ' each pair, so "a" CRLF "b" counts 3 lines. IndexOf > 0 ignores a CRLF at
                ' position 0.
                Dim aString = Text.Split(vbCrLf.ToCharArray)
                myNLines = aString.Count
            Else

                ' Width is estimated from character count, not measured. For example, 40
                ' characters × 0.1 in = 4 against inWidth 3 gives Ceiling(1.33) = 2 lines.
                Dim aTextWidth = Text.Length * xApp.App.CurrentTextSizeInInch
                If aTextWidth > inWidth Then
                    myNLines = CInt(Math.Ceiling(aTextWidth / inWidth))
                    FitInRect = True
                    ' The height allows one text height per line plus one gap between lines. With
                    ' aHt 0.12 and 2 lines this is 0.24 + 0.12 = 0.36. Y1 is set below RefPoint by
                    ' that height, so the rectangle hangs down from the reference point.
                    Rectangle = New cRectangle2D(inWidth, (aHt * myNLines) + (aHt * (myNLines - 1)))

                    Rectangle.X1 = RefPoint.X
                    Rectangle.Y1 = RefPoint.Y - ((aHt * myNLines) + (aHt * (myNLines - 1)))
                    Outline = BasicShapeTypes.Rectangle
                    Rectangle.DrawProps = New sDrawProperties(Drawing.Color.Gray, 1, Drawing.Color.White, False, False)
                End If
            End If

        End If

    End Sub


    Public Function GetBounds() As sBounds2D Implements iGraphicEntity2D.GetBounds
        Dim aBounds As New sBounds2D

        Return aBounds
    End Function

    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo

        ' Text and reference point equal gives PartailMatch; anything else, including a
        ' non-cTextBox argument, gives None.
        Dim aResult As ObjectCompareResults = ObjectCompareResults.None
        Try

            Dim aTextBox As cTextBox = CType(obj, cTextBox)

            If xApp.CompareObjectsMatch(RefPoint, aTextBox.RefPoint, False) Then

                If (Text = aTextBox.Text) Then
                    aResult = ObjectCompareResults.PartailMatch
                End If
            End If


        Catch ex As Exception

        End Try

        Return aResult

    End Function

    '''<summary>Updates the overall bounds of the text box to hold in it self.</summary>
    '''<param name="inBound">The bounds object to hold the final results...</param>
    '''<remarks>
    ''' The entry point of the text is not the left-bottom coordinate, so the bounds
    ''' are taken from the text properties, which handle the rotation of the text.
    '''</remarks>
    Public Sub UpdateBounds(ByRef inBound As sBounds2D) Implements iGraphicEntity2D.UpdateBounds

        ' Both coordinates must be non-zero; a reference point on either axis adds nothing to the
        ' bounds.
        If Not RefPoint.X = 0 And Not RefPoint.Y = 0 Then

            Call RefPoint.UpdateBounds(inBound)

            ' gets the bounds for each text object irrespective of it having fit in it
            Call inBound.Update(TextProps.GetTextBounds(RefPoint, Text, Angle))

        End If

    End Sub

    Public Function Duplicate() As cTextBox

        Dim aString As String = Me.Text
        Dim aBox As New cTextBox
        ' The text is wrapped here against the default rectangle; the copy re-wraps on its first
        ' draw. mIgnoreScript is not copied, so the copy parses script markers.
        aBox.Text = aString
        aBox.Angle = Angle
        aBox.RefPoint = RefPoint.Duplicate

        aBox.LToR = LToR
        aBox.MembTag = MembTag

        aBox.DispTag = DispTag
        aBox.TextProps = TextProps
        aBox.DrawProps = DrawProps
        aBox.FitInRect = FitInRect
        aBox.Rectangle = Rectangle.Duplicate
        aBox.Outline = Outline

        aBox.XMLTag = XMLTag
        aBox.Alive = Alive

        aBox.Tag = Tag

        ' points for editing functions
        aBox.RefPtPrev = RefPtPrev.Duplicate

        aBox.TextPrev = TextPrev

        aBox.DrawnRect = DrawnRect.Duplicate

        aBox.myEdited = myEdited

        Return aBox
    End Function

    Public Shared Function MeasureDisplayStringWidth(graphics As Graphics, text As String, font As Font) As Integer
        Dim format As New StringFormat()
        Dim rect As New RectangleF(0, 0, Integer.MaxValue, Integer.MaxValue)
        ' The layout rectangle is effectively unbounded so the range is never wrapped or clipped.
        Dim ranges As CharacterRange() = {New CharacterRange(0, text.Length)}
        Dim regions(0) As Region

        format.SetMeasurableCharacterRanges(ranges)

        rect = graphics.MeasureCharacterRanges(text, font, rect, format)(0).GetBounds(graphics)

        ' Rounds the right edge up by truncating Right + 1: 23.4 gives 24.
        Return CInt(Fix(rect.Right + 1))
    End Function

End Class
End Namespace
