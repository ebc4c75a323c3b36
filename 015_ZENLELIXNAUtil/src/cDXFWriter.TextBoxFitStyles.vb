' Adds text-box output to the DXF writer: an MTEXT entity written to the temporary stream as
' code/value line pairs, plus helpers for alignment codes, layer colours, line types and a text
' scale that fits a rectangle. Option Compare Text makes every string comparison here
' case-insensitive, including the layer-name match and the "|" line-break test. Each MTEXT takes
' the current Jhandle and advances it by one, so entity handles stay unique in write order.
Option Compare Text

Imports ZENLELIX.NAUtil.Common
Imports ZENLELIX.NAUtil.Gr2D

Partial Public Class cDXFWriter
	Inherits cGraphicFileWriter

	''' <summary>
	''' Positions the text inside its rectangle by moving the top-left corner to the anchor implied
	''' by the alignment, then picking the matching MTEXT attachment point. All sizes are first
	''' multiplied by ScaleFactor.
	''' </summary>
	Private Function WriteTextBox2DFitInRect(ByVal inObj As cTextBox) As FunctionResponse
		Dim myLayerName As String

		myLayerName = inObj.DrawProps.Layer
		If myLayerName = "" Then myLayerName = "General"

		' The colour lookup gets the layer name as stored, not the "General" substitute.
		Dim myColor As Integer = GetColorFromLayer(inObj.DrawProps.Layer, inObj.TextProperties.Color)

		Dim myAngleRad As Double = inObj.Angle
		Dim myScCorr As Double = ScaleFactor
		Dim myTextSize As Double = inObj.TextProperties.Size * myScCorr
		Dim myWidth As Double = inObj.Rectangle.Width * myScCorr
		Dim myHeight As Double = inObj.Rectangle.Height * myScCorr

		' X1 and Y1 plus Height is the rectangle's top-left corner, and it is scaled so the later
		' moves can use the scaled width and height.
		Dim myInsPt As New sPoint2D(inObj.Rectangle.X1, inObj.Rectangle.Y1 + inObj.Rectangle.Height)
		myInsPt.Scale(myScCorr, myScCorr)

		' Both margins are a quarter of the scaled text size, so a size of 8 at scale 1 insets the
		' text by 2.
		Dim myMargin As Double = myTextSize * 0.25
		Dim myMarginVert As Double = myTextSize * 0.25

		' Attachment points run 1 to 9 from top-left to bottom-right row by row. Example: HAlign
		' Mid with VAlign Bot moves the corner by (Width/2, -Height) to the bottom centre and
		' writes 8. An alignment outside these cases keeps the unmoved corner and 1.
		Dim myAlign As String = "    1"
		Select Case inObj.TextProperties.HAlign

			Case HorAlignTypes.Left, HorAlignTypes.OutLeft, HorAlignTypes.None, HorAlignTypes.FullAuto
				Select Case inObj.TextProperties.VAlign

					Case VerAlignTypes.Top, VerAlignTypes.OutTop
						myInsPt.Move(myMargin, -myMarginVert)
						myAlign = "    1"

					Case VerAlignTypes.Mid, VerAlignTypes.None, VerAlignTypes.FullAuto
						myInsPt.Move(myMargin, -myHeight * 0.5)
						myAlign = "    4"

					Case VerAlignTypes.Bot, VerAlignTypes.OutBot
						myInsPt.Move(myMargin, -myHeight)
						myAlign = "    7"

				End Select

			Case HorAlignTypes.Mid
				Select Case inObj.TextProperties.VAlign

					Case VerAlignTypes.Top, VerAlignTypes.OutTop
						myInsPt.Move(myWidth * 0.5, -myMarginVert)
						myAlign = "    2"

					Case VerAlignTypes.Mid, VerAlignTypes.None, VerAlignTypes.FullAuto
						myInsPt.Move(myWidth * 0.5, -myHeight * 0.5)
						myAlign = "    5"

					Case VerAlignTypes.Bot, VerAlignTypes.OutBot
						myInsPt.Move(myWidth * 0.5, -myHeight)
						myAlign = "    8"

				End Select

			Case HorAlignTypes.Right, HorAlignTypes.OutRight
				Select Case inObj.TextProperties.VAlign

					Case VerAlignTypes.Top, VerAlignTypes.OutTop
						myInsPt.Move(myWidth - myMargin, -myMarginVert)
						myAlign = "    3"

					Case VerAlignTypes.Mid, VerAlignTypes.None, VerAlignTypes.FullAuto
						myInsPt.Move(myWidth - myMargin, -myHeight * 0.5)
						myAlign = "    6"

					Case VerAlignTypes.Bot, VerAlignTypes.OutBot
						myInsPt.Move(myWidth - myMargin, -myHeight)
						myAlign = "    9"

				End Select

		End Select

		With Me

			' The handle is written in hexadecimal as group 5.
			Dim myHandle As Integer = Jhandle
			Dim myStream As Integer = myTempFileNo

			' Group 0 names the entity, 8 the layer and 62 the colour number.
			PrintLine(myStream, "  0")
			PrintLine(myStream, "MTEXT")
			PrintLine(myStream, "  5")
			PrintLine(myStream, Hex(myHandle))
			PrintLine(myStream, "100")
			PrintLine(myStream, "AcDbEntity")
			PrintLine(myStream, "  8")
			PrintLine(myStream, myLayerName)
			PrintLine(myStream, "62")
			PrintLine(myStream, myColor)

			PrintLine(myStream, "100")
			PrintLine(myStream, "AcDbMText")
			' Groups 10/20/30 are the insertion point with Z fixed at 0, 40 is the text height and
			' 41 the reference rectangle width that MTEXT wraps to.
			PrintLine(myStream, " 10")
			PrintLine(myStream, Str(myInsPt.X))
			PrintLine(myStream, " 20")
			PrintLine(myStream, Str(myInsPt.Y))
			PrintLine(myStream, " 30")
			PrintLine(myStream, "0.0")
			PrintLine(myStream, " 40")
			PrintLine(myStream, Str(myTextSize))
			PrintLine(myStream, " 41")
			PrintLine(myStream, Str(myWidth))
			PrintLine(myStream, " 71")
			PrintLine(myStream, myAlign)
			' Group 72 is the drawing direction, and 5 takes it from the text style.
			PrintLine(myStream, " 72")
			PrintLine(myStream, "    5")

			PrintLine(myStream, "1")
			Dim myText As String = inObj.Text
			' Each group value must sit on one line of the file, so CR LF pairs become spaces. A
			' bare CR or LF also becomes a space.
			myText = myText.Replace(vbCrLf, " ").Replace(vbCr, " ").Replace(vbLf, " ")

			PrintLine(myStream, myText)
			' Group 73 = 1 and 44 = 1.0 give at-least line spacing with a factor of one.
			PrintLine(myStream, " 73")
			PrintLine(myStream, "    1")
			PrintLine(myStream, " 44")
			PrintLine(myStream, "1.0")
			PrintLine(myStream, "50")
			' Group 50 is the rotation, and it is written after passing the object's angle through
			' DegToRad.
			PrintLine(myStream, Str(xApp.DegToRad(myAngleRad)))

			' The ACAD extended data repeats the line-spacing settings as 1070 integer pairs
			' between MTEXTBEGIN and MTEXTEND markers.
			PrintLine(myStream, "1001")
			PrintLine(myStream, "ACAD")
			PrintLine(myStream, "1000")
			PrintLine(myStream, "MTEXTBEGIN")
			PrintLine(myStream, "1070")
			PrintLine(myStream, "    73")
			PrintLine(myStream, "1070")
			PrintLine(myStream, "     1")
			PrintLine(myStream, "1070")
			PrintLine(myStream, "    44")
			PrintLine(myStream, "1070")
			PrintLine(myStream, "     0")
			PrintLine(myStream, "1000")
			PrintLine(myStream, "MTEXTEND")

			myHandle += 1
			Jhandle = myHandle
		End With

	End Function

	''' <summary>
	''' Maps alignment to horizontal codes 0/1/2 (left, mid, right) and vertical codes 1/2/3 (top,
	''' mid, bottom); the first matching test wins. FullAuto centres horizontally, and any pair not
	''' listed, such as OutLeft or None, falls through to "1","1".
	''' </summary>
	Private Sub GetAllignment(ByVal TextProps As sTextProperties, ByRef HorizontalAlignment As String, ByRef VerticalalAlignment As String)
		If TextProps.VAlign = VerAlignTypes.Top And TextProps.HAlign = HorAlignTypes.Left Then
			HorizontalAlignment = "0" : VerticalalAlignment = "1" : Exit Sub
		End If
		If TextProps.VAlign = VerAlignTypes.Top And TextProps.HAlign = HorAlignTypes.Mid Then
			HorizontalAlignment = "1" : VerticalalAlignment = "1" : Exit Sub
		End If
		If TextProps.VAlign = VerAlignTypes.Top And TextProps.HAlign = HorAlignTypes.Right Then
			HorizontalAlignment = "2" : VerticalalAlignment = "1" : Exit Sub
		End If
		If TextProps.VAlign = VerAlignTypes.Mid And TextProps.HAlign = HorAlignTypes.Left Then
			HorizontalAlignment = "0" : VerticalalAlignment = "2" : Exit Sub
		End If
		If TextProps.VAlign = VerAlignTypes.Mid And TextProps.HAlign = HorAlignTypes.Mid Then
			HorizontalAlignment = "1" : VerticalalAlignment = "2" : Exit Sub
		End If
		If TextProps.VAlign = VerAlignTypes.Mid And TextProps.HAlign = HorAlignTypes.Right Then
			HorizontalAlignment = "2" : VerticalalAlignment = "2" : Exit Sub
		End If
		If TextProps.VAlign = VerAlignTypes.Bot And TextProps.HAlign = HorAlignTypes.Left Then
			HorizontalAlignment = "0" : VerticalalAlignment = "3" : Exit Sub
		End If
		If TextProps.VAlign = VerAlignTypes.Bot And TextProps.HAlign = HorAlignTypes.Mid Then
			HorizontalAlignment = "1" : VerticalalAlignment = "3" : Exit Sub
		End If
		If TextProps.VAlign = VerAlignTypes.Bot And TextProps.HAlign = HorAlignTypes.Right Then
			HorizontalAlignment = "2" : VerticalalAlignment = "3" : Exit Sub
		End If
		If TextProps.VAlign = VerAlignTypes.Bot And TextProps.HAlign = HorAlignTypes.Left Then
			HorizontalAlignment = "0" : VerticalalAlignment = "3" : Exit Sub
		End If
		If TextProps.VAlign = VerAlignTypes.Top And TextProps.HAlign = HorAlignTypes.FullAuto Then
			HorizontalAlignment = "1" : VerticalalAlignment = "1" : Exit Sub
		End If
		If TextProps.VAlign = VerAlignTypes.Bot And TextProps.HAlign = HorAlignTypes.FullAuto Then
			HorizontalAlignment = "1" : VerticalalAlignment = "3" : Exit Sub
		End If
		'default full auto
		HorizontalAlignment = "1" : VerticalalAlignment = "1" : Exit Sub
	End Sub

	''' <summary>
	''' Lays the words out greedily into lines of the scaled rectangle width, then returns the
	''' smallest scale that fits every line across and the whole block down.
	''' </summary>
	Public Overrides Function ComputeTextScaleToFitRectangle(ByVal inText As String, ByVal inTProps As sTextProperties, ByVal inRect As cRectangle2D) As Double
		'returns scale multiplier that will fit text in specified rectangle
		Dim myScCorr As Double = ScaleFactor
		Dim myWidth As Double
		Dim myHeight As Double
		Dim myNoOfLines As Integer
		Dim myArray(0) As String
		Dim myCount As Integer

		' Starting at Single.MaxValue lets Math.Min take the first real limit, and empty text
		' returns this value unchanged.
		Dim myBigScale As Double = Single.MaxValue
		If inText <> "" Then
			Dim myWords() As String = inText.Split(" "c)
			Dim myNoOfWord As Integer = UBound(myWords)

			If myNoOfWord >= 0 Then

				myWidth = inRect.Width * myScCorr
				myHeight = inRect.Height * myScCorr

				myNoOfLines = 1
				ReDim myArray(myNoOfLines)
				' Each word is measured with an extra "X" so the width includes room for the
				' following space. Lines are kept 1-based in myArray, and slot 0 goes unused.
				Dim myLineWidth As Double = GetTextWidth(myWords(0) & "X", inTProps.Size)
				Dim myWordWidth As Double
				myArray(myNoOfLines) = myWords(0)

				Dim myPrevLineHeight As Integer
				For myCount = 1 To myNoOfWord
					If myWords(myCount) <> "" Then
						' A word starting with "|" forces a new line. The rest of that word, if
						' any, starts the line while the running width restarts at 0.
						If Strings.Left(myWords(myCount), 1) = "|" Then
							myPrevLineHeight = Len(myWords(myCount))
							myNoOfLines += 1
							ReDim Preserve myArray(myNoOfLines)
							myLineWidth = 0
							If myPrevLineHeight > 1 Then
								myArray(myNoOfLines) = Strings.Right(myWords(myCount), myPrevLineHeight - 1)
							End If
						Else
							myWordWidth = GetTextWidth(myWords(myCount) & "X", inTProps.Size)
							If myLineWidth + myWordWidth < myWidth Then
								myLineWidth = myLineWidth + myWordWidth
								myArray(myNoOfLines) += " " & myWords(myCount)
							Else
								myNoOfLines += 1
								ReDim Preserve myArray(myNoOfLines)
								' A word wider than the current run takes the new line alone.
								' Otherwise the run is reset and the same word retried on the
								' new line.
								If myWordWidth > myLineWidth Then
									myArray(myNoOfLines) = myWords(myCount)
									myLineWidth = myWordWidth
								Else
									myLineWidth = 0
									myCount -= 1
								End If
								' Wrapping stops once more than five lines exist, and the
								' remaining words are ignored in the scale.
								If myNoOfLines > 5 Then Exit For
							End If
						End If
					End If
				Next
			End If

			Dim myWidthWord As Double
			' Each line's width limit is the rectangle width over the line's measured width with a
			' trailing "W". The narrowest ratio wins, and lines measuring 0 are skipped.
			For myCount = 1 To myNoOfLines
				myWidthWord = GetTextWidth(myArray(myCount) & "W", inTProps.Size)
				If myWidthWord > 0 Then
					Dim myProposedScale As Double = myWidth / myWidthWord
					' compute text scale for width first
					myBigScale = Math.Min(myBigScale, myProposedScale)
				End If
			Next

			' Compute text scale for height
			Dim myProposedHeight As Double = ((myNoOfLines + (myNoOfLines - 1) * 0.25) + 0.2) * GetTextSize(inTProps.Size)
			myProposedHeight = myHeight / myProposedHeight
			myBigScale = Math.Min(myBigScale, myProposedHeight)
		End If

		Return myBigScale

	End Function

	''' <summary>
	''' Looks the layer up in the parallel myLayers/myColors arrays, from index 1, only when both
	''' exist with equal upper bounds. It returns that colour number, or 2 when there is no match.
	''' </summary>
	Private Function GetColorFromLayer(ByVal inLayer As String, ByVal inColor As System.Drawing.Color) As Short
		If Not myLayers Is Nothing And Not myColors Is Nothing Then
			If myColors.GetUpperBound(0) = myLayers.GetUpperBound(0) Then
				Dim mCount As Integer
				For mCount = 1 To myLayers.GetUpperBound(0)
					If inLayer = myLayers(mCount) Then
						Return CShort(myColors(mCount))
					End If
				Next
			End If
		End If
		Return 2
	End Function

	''' <summary>
	''' Reduces the GDI+ dash styles to four line types: dash-dot and dash-dot-dot both become
	''' centre, and Solid, Custom and any other value become continuous.
	''' </summary>
	Private Function GetACADLineType(ByVal inStyle As System.Drawing.Drawing2D.DashStyle) As String
		Select Case inStyle
			Case System.Drawing.Drawing2D.DashStyle.Dash
				Return LineType_Dashed
			Case System.Drawing.Drawing2D.DashStyle.DashDot
				Return LineType_Center
			Case System.Drawing.Drawing2D.DashStyle.DashDotDot
				Return LineType_Center
			Case System.Drawing.Drawing2D.DashStyle.Custom, System.Drawing.Drawing2D.DashStyle.Solid
				Return LineType_Cont
			Case System.Drawing.Drawing2D.DashStyle.Dot
				Return LineType_Hidden
			Case Else
				Return LineType_Cont
		End Select
	End Function

End Class
