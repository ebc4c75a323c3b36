' Writes 2D dimension lines, circles and 3D lines as DXF group-code/value line pairs through
' PrintLine. A dimension is first built in a local frame where the measured line runs along +X
' from the origin. That geometry is then rotated by -angle and moved to the scaled start point.
' Its output goes to three streams: a BLOCK_RECORD to BlockFileNumber, a BLOCK…ENDBLK holding
' lines, SOLID arrowheads and MTEXT to DimFileNumber, and the DIMENSION entity naming that block
' to myTempFileNo. Each entity takes the current Jhandle as its hex handle and increments it, and
' DimensionNumber is bumped per dimension so block names differ.
Option Compare Text

Imports ZENLELIX.NAUtil.Gr2D
Imports ZENLELIX.NAUtil.Gr3D
Imports ZENLELIX.NAUtil.Common

Partial Public Class cDXFWriter
    Inherits Gr2D.cGraphicFileWriter

    ''' <summary>
    ''' DXF linetype name that makes entities inside the dimension block follow the inserting
    ''' DIMENSION entity; each use is paired with color 0, which is the BYBLOCK color.
    ''' </summary>
    Private Const LineType_Block As String = "BYBLOCK"

#Region "Dimension Line"

    ''' <summary>
    ''' Builds the dimension's lines, arrowheads and caption in a local frame, then writes the block
    ''' record, the block definition and the DIMENSION entity, in that order, each consuming handles
    ''' from Jhandle.
    ''' </summary>
    Public Overrides Function WriteDimLine2D(inObj As Gr2D.cDimLine2D) As FunctionResponse

        ' Only the DIMENSION entity goes to this stream; the block contents go to DimFileNumber
        ' and the block record to BlockFileNumber.
        Dim FileNo As Integer = Me.myTempFileNo

        Dim DimLayer As String = inObj.DrawProps.Layer
        ' An empty layer falls back to "General", as in the circle and line writers below.
        If DimLayer = "" Then DimLayer = "General"

        'This needs to be a translation of property
        Dim txtSize As Double = Me.GetTextSize(inObj.TextProps.Size)
        Dim symbolSize As Double = Me.GetSymbolSize()
        Dim sFact As Double = Me.ScaleFactor

        Dim caption As String = inObj.Caption

        'Set z
        Dim myZ As Double = 0.0#

        Dim blkName As String

        ' Get line angle
        Dim ln As New cLine2D(inObj.Pt1, inObj.Pt2)
        ' Normalizes direction first, so the case below only sees angles of a line running toward
        ' positive X.
        If Not ln.IsAlongPositiveX() Then ln.Reverse()

        Dim angle As Double = ln.AngleDeg()

        ' Int floors, so -45.7 becomes -46 and falls in -280 To -30, and the line is reversed
        ' again; 99.9 becomes 99 and is left as is. A second reversal makes the other endpoint the
        ' local origin.
        Select Case Int(angle)

            Case 100 To 280, -280 To -30
                ln.Reverse()

        End Select

        angle = ln.AngleDeg()

        ' The local origin stays unscaled here; it is multiplied by sFact wherever it is used as a
        ' translation, while dimLength is already scaled.
        Dim sPt As sPoint2D = ln.Pt1
        Dim dimLengthIn As Double = ln.Length()
        Dim dimLength As Double = dimLengthIn * sFact

        ' Translate to origin
        inObj.Move(-sPt.X, -sPt.Y)
        ' inObj is changed in place only to read Pt3's offset in the local frame; the two undo
        ' steps below run in reverse order (rotate back, then move back) so the caller gets its
        ' object where it was.
        inObj.Rotate(angle)

        ' Signed distance of Pt3 from the measured line, in output units; its sign picks the side
        ' the extension lines start on.
        Dim dY As Double = inObj.Pt3.Y * sFact
        ' Put the caller's object back where it was
        inObj.Rotate(-angle)
        inObj.Move(sPt.X, sPt.Y)
        ' A near-zero offset would collapse the extension lines to a point, so one symbol size is
        ' used instead.
        If Math.Abs(dY) < 0.001 Then dY = symbolSize
        ' Extension lines cross the measured line by one symbol size: with dY = 5 and symbolSize =
        ' 2, dY2 = -2, so each runs from y = 5 to y = -2.
        Dim dY2 As Double = symbolSize * -Math.Sign(dY)

        ' Create three lines separately so that what appear to be an arrow are rotated separately
        Dim l1Pt1 As New sPoint2D(0, dY)
        Dim l1Pt2 As New sPoint2D(dimLength, dY)
        ' Far end of the measured line, written later as the DIMENSION definition point (code 10).
        Dim l2Pt As New sPoint2D(dimLength, 0)

        ' Rotate back to original orientation
        l1Pt1.Rotate(-angle)
        l1Pt2.Rotate(-angle)
        l2Pt.Rotate(-angle)

        ' Translate to correct location
        l1Pt1.Move(sPt.X * sFact, sPt.Y * sFact)
        l1Pt2.Move(sPt.X * sFact, sPt.Y * sFact)
        l2Pt.Move(sPt.X * sFact, sPt.Y * sFact)

        'Create DIMENSION line, extension line, and arrowheads
        Dim dimLines As New cLines2D(3)

        ' Lines(1) lies on the measured line itself; Lines(2) and Lines(3) are the extension lines
        ' at the two ends. Indices start at 1 for a cLines2D sized 3.
        dimLines.Lines(1) = New cLine2D(0, 0, dimLength, 0)
        dimLines.Lines(2) = New cLine2D(0, dY, 0, dY2)
        dimLines.Lines(3) = New cLine2D(dimLength, dY, dimLength, dY2)

        dimLines.Rotate(-angle)
        dimLines.Move(sPt.X * sFact, sPt.Y * sFact)

        'Create arrowheads
        Dim w As Double = symbolSize
        Dim hh As Double = symbolSize * 0.5

        ' Triangles with their tips on the line ends, pointing outward: with symbolSize = 2, AH1
        ' is (0,0), (2,-1), (2,1).
        Dim AH1 As New cPolygon2D(New sPoint2D(0.0#, 0.0#), New sPoint2D(w, -hh), New sPoint2D(w, hh))
        Dim AH2 As New cPolygon2D(New sPoint2D(dimLength, 0.0#), New sPoint2D(dimLength - w, -hh), _
                             New sPoint2D(dimLength - w, hh))

        AH1.Rotate(-angle)
        AH2.Rotate(-angle)

        AH1.Move(sPt.X * sFact, sPt.Y * sFact)
        AH2.Move(sPt.X * sFact, sPt.Y * sFact)

        ' Caption anchor at mid-length, lifted by 0.75 of the text height: dimLength 100 and
        ' txtSize 2.5 give (50, 1.875) before rotation.
        Dim tPt As New sPoint2D(0.5 * dimLength, txtSize * 0.75)
        tPt.Rotate(-angle)
        tPt.Move(sPt.X * sFact, sPt.Y * sFact)

        ' Write block definition
        blkName = "*D" + Trim(Str(Me.DimensionNumber))
        Me.DimensionNumber += 1

        PrintLine(BlockFileNumber, "  0")
        PrintLine(BlockFileNumber, "BLOCK_RECORD")
        PrintLine(BlockFileNumber, "  5")
        PrintLine(BlockFileNumber, Hex(Jhandle))
        Jhandle += 1
        PrintLine(BlockFileNumber, "100")
        PrintLine(BlockFileNumber, "AcDbSymbolTableRecord")
        PrintLine(BlockFileNumber, "100")
        PrintLine(BlockFileNumber, "AcDbBlockTableRecord")
        PrintLine(BlockFileNumber, "  2")
        PrintLine(BlockFileNumber, blkName)

        PrintLine(DimFileNumber, "  0")
        PrintLine(DimFileNumber, "BLOCK")
        PrintLine(DimFileNumber, "5")               ' handle
        PrintLine(DimFileNumber, Hex(Jhandle))
        Jhandle += 1

        PrintLine(DimFileNumber, "100")
        PrintLine(DimFileNumber, "AcDbEntity")

        PrintLine(DimFileNumber, "  8")             'Layer
        PrintLine(DimFileNumber, DimLayer)

        PrintLine(DimFileNumber, "100")
        PrintLine(DimFileNumber, "AcDbBlockBegin")
        PrintLine(DimFileNumber, "  2")
        PrintLine(DimFileNumber, blkName)

        ' Flag 1 marks the block as anonymous, matching the "*D" name.
        PrintLine(DimFileNumber, " 70")
        PrintLine(DimFileNumber, "     1")

        PrintLine(DimFileNumber, " 10")
        PrintLine(DimFileNumber, "0.0")
        PrintLine(DimFileNumber, " 20")
        PrintLine(DimFileNumber, "0.0")
        PrintLine(DimFileNumber, " 30")
        PrintLine(DimFileNumber, "0.0")
        PrintLine(DimFileNumber, "  3")
        PrintLine(DimFileNumber, blkName)

        PrintLine(DimFileNumber, "  1")
        PrintLine(DimFileNumber, " ")

        ' Write Dimline lines and arrowheads
        Me.WriteDimLineLine(DimLayer, dimLines.Lines(1))
        Me.WriteDimLineLine(DimLayer, dimLines.Lines(2))
        Me.WriteDimLineLine(DimLayer, dimLines.Lines(3))

        ' Arrowheads are written as SOLID entities inside the same block, after the three lines.
        Me.WriteDimLineArrowHeadTriangle(AH1)
        Me.WriteDimLineArrowHeadTriangle(AH2)

        PrintLine(DimFileNumber, "  0")
        PrintLine(DimFileNumber, "MTEXT")
        PrintLine(DimFileNumber, "  5")
        PrintLine(DimFileNumber, Hex(Jhandle))
        Jhandle += 1

        PrintLine(DimFileNumber, "100")
        PrintLine(DimFileNumber, "AcDbEntity")

        PrintLine(DimFileNumber, "  8")
        PrintLine(DimFileNumber, DimLayer)

        ' Line type and color byblock
        PrintLine(DimFileNumber, "  6")
        PrintLine(DimFileNumber, LineType_Block)

        PrintLine(DimFileNumber, " 62")
        PrintLine(DimFileNumber, "0")

        PrintLine(DimFileNumber, "100")
        PrintLine(DimFileNumber, "AcDbMText")

        PrintLine(DimFileNumber, " 10")
        PrintLine(DimFileNumber, Trim(Str(tPt.X)))

        PrintLine(DimFileNumber, " 20")
        PrintLine(DimFileNumber, Trim(Str(tPt.Y)))

        PrintLine(DimFileNumber, " 30")
        PrintLine(DimFileNumber, "0.0")

        PrintLine(DimFileNumber, " 40")
        PrintLine(DimFileNumber, Trim(Str(txtSize)))

        PrintLine(DimFileNumber, " 41")
        PrintLine(DimFileNumber, "0.0")

        ' Attachment 5 centers the text on the anchor point horizontally and vertically; 72 = 1
        ' writes left to right.
        PrintLine(DimFileNumber, " 71")
        PrintLine(DimFileNumber, "5")

        PrintLine(DimFileNumber, " 72")
        PrintLine(DimFileNumber, "1")

        PrintLine(DimFileNumber, "  1")

        ' The \A1; prefix is an MTEXT inline code that center-aligns the caption vertically within
        ' its line.
        PrintLine(DimFileNumber, "\A1;" & caption)
        PrintLine(DimFileNumber, " 50")


        ' MTEXT rotation is in radians, unlike the DIMENSION angle written below in degrees; 30
        ' degrees becomes about 0.5236.
        PrintLine(DimFileNumber, Str(angle * Math.PI / 180.0#))


        PrintLine(DimFileNumber, "  0")
        PrintLine(DimFileNumber, "ENDBLK")
        PrintLine(DimFileNumber, "  5")
        PrintLine(DimFileNumber, Hex(Jhandle))
        Jhandle += 1

        PrintLine(DimFileNumber, "100")
        PrintLine(DimFileNumber, "AcDbEntity")

        PrintLine(DimFileNumber, "  8")
        ' ENDBLK is placed on layer 0 rather than the dimension layer.
        PrintLine(DimFileNumber, "0")

        PrintLine(DimFileNumber, "100")
        PrintLine(DimFileNumber, "AcDbBlockEnd")

        ' Write Reference to Dimension
        PrintLine(FileNo, "  0")
        PrintLine(FileNo, "DIMENSION")
        PrintLine(FileNo, "  5")
        PrintLine(FileNo, Hex(Jhandle))
        Jhandle += 1

        PrintLine(FileNo, "100")
        PrintLine(FileNo, "AcDbEntity")

        PrintLine(FileNo, "  8")
        PrintLine(FileNo, DimLayer)

        PrintLine(FileNo, "100")
        PrintLine(FileNo, "AcDbDimension")

        ' Group 2 ties this entity to the block definition written above under the same name.
        PrintLine(FileNo, "2")
        PrintLine(FileNo, blkName)


        PrintLine(FileNo, " 10")
        PrintLine(FileNo, Trim(Str(l2Pt.X)))

        PrintLine(FileNo, " 20")
        PrintLine(FileNo, Trim(Str(l2Pt.Y)))

        PrintLine(FileNo, " 30")
        PrintLine(FileNo, Trim(Str(myZ)))

        PrintLine(FileNo, " 11")
        PrintLine(FileNo, Trim(Str(tPt.X)))

        PrintLine(FileNo, " 21")
        PrintLine(FileNo, Trim(Str(tPt.Y)))

        PrintLine(FileNo, " 31")
        PrintLine(FileNo, Trim(CStr(myZ)))

        ' Type 0 (rotated) plus flag 32, which marks the block as referenced by this dimension
        ' only.
        PrintLine(FileNo, " 70")
        PrintLine(FileNo, "    32")

        PrintLine(FileNo, "  3")
        PrintLine(FileNo, "STANDARD")

        PrintLine(FileNo, "100")
        PrintLine(FileNo, "AcDbAlignedDimension")

        ' Codes 13/14 carry the extension line points at the offset dY, both ends of the
        ' dimension.
        PrintLine(FileNo, " 13")
        PrintLine(FileNo, Trim(Str(l1Pt1.X)))

        PrintLine(FileNo, " 23")
        PrintLine(FileNo, Trim(Str(l1Pt1.Y)))

        PrintLine(FileNo, " 33")
        PrintLine(FileNo, Trim(Str(myZ)))

        PrintLine(FileNo, " 14")
        PrintLine(FileNo, Trim(Str(l1Pt2.X)))

        PrintLine(FileNo, " 24")
        PrintLine(FileNo, Trim(Str(l1Pt2.Y)))

        PrintLine(FileNo, " 34")
        PrintLine(FileNo, Trim(Str(myZ)))

        ' DIMENSION rotation is written in degrees, the same value the local frame was rotated by.
        PrintLine(FileNo, " 50")
        PrintLine(FileNo, Trim(Str(angle)))
        PrintLine(FileNo, "100")
        PrintLine(FileNo, "AcDbRotatedDimension")

    End Function

#End Region

    ''' <summary>
    ''' Scales the center and radius by ScaleFactor and writes a circle at z = 0 to the current
    ''' temporary file.
    ''' </summary>
    Public Overrides Function WriteCircle2D(inPt As sPoint2D, inRadius As Double, inFmt As sDrawProperties) As FunctionResponse

        'Translate Properties into Native Style
        Dim layerColor As Short = GetColorFromLayer(inFmt.Layer, inFmt.LineColor)
        Dim lt As String = Me.GetACADLineType(inFmt.LineStyle)
        Dim lyr As String
        If inFmt.Layer = "" Then lyr = "General" Else lyr = inFmt.Layer
        Dim sc As Double = ScaleFactor

        ' The value passed on as the "handle" is the temporary file number, not an entity handle.
        Dim handle As Short = myTempFileNo
        Dim pt As New sPoint3D(inPt.X * sc, inPt.Y * sc, 0.0#)
        ' The scaled radius is narrowed to Single here, so it carries less precision than the
        ' center.
        Dim radius As Single = inRadius * sc
        'Write Circle  to the current file
        AddCircle(handle, pt, radius, lyr, layerColor, lt)


    End Function

    ''' <summary>
    ''' Scales all three coordinates of both ends, including Z, and writes the line to the current
    ''' temporary file with the translated layer, color and linetype.
    ''' </summary>
    Public Overrides Function WriteLine3D(inObj As Gr3D.sLine3D, inDP As sDrawProperties) As FunctionResponse

        'Translate Properties into Native Style
        Dim sFact As Double = Me.ScaleFactor
        Dim layerColor As Short = GetColorFromLayer(inDP.Layer, inDP.LineColor)
        Dim lt As String = Me.GetACADLineType(inDP.LineStyle)
        Dim lyr As String
        If inDP.Layer = "" Then lyr = "General" Else lyr = inDP.Layer

        'Write Line to the current file
        MakeZ52AddLine(myTempFileNo, inObj.Pt1.X * sFact, inObj.Pt1.Y * sFact, inObj.Pt1.Z * sFact, _
                          inObj.Pt2.X * sFact, inObj.Pt2.Y * sFact, inObj.Pt2.Z * sFact, _
                          lyr, layerColor, lt)
        Return FunctionResponse.OK
    End Function

#Region "Support Routines to draw Dimension Line"

    ''' <summary>
    ''' Unpacks the endpoints of a cLine2D for the overload below.
    ''' </summary>
    Private Sub WriteDimLineLine(ByVal DimLayer As String, ByVal inLine As cLine2D)

        Me.WriteDimLineLine(DimLayer, inLine.Pt1.X, inLine.Pt1.Y, inLine.Pt2.X, inLine.Pt2.Y)

    End Sub
    ''' <summary>
    ''' Writes one LINE entity into the dimension block; coordinates are written as given, so
    ''' callers must pass points already scaled and placed. Z is always 0.
    ''' </summary>
    Private Sub WriteDimLineLine(ByVal DimLayer As String, ByVal inX1 As Double, ByVal inY1 As Double, ByVal inX2 As Double, ByVal inY2 As Double)

        PrintLine(DimFileNumber, "  0")
        PrintLine(DimFileNumber, "LINE")

        PrintLine(DimFileNumber, "5")               ' handle
        PrintLine(DimFileNumber, Hex(Jhandle))
        Jhandle += 1

        PrintLine(DimFileNumber, "100")
        PrintLine(DimFileNumber, "AcDbEntity")

        'Layer
        PrintLine(DimFileNumber, "  8")
        PrintLine(DimFileNumber, DimLayer)

        '  Line type byblock
        PrintLine(DimFileNumber, "  6")
        PrintLine(DimFileNumber, LineType_Block)

        ' Write color byblock
        PrintLine(DimFileNumber, "62")
        PrintLine(DimFileNumber, "     0")

        '  Write Start Point of Line
        PrintLine(DimFileNumber, "100")
        PrintLine(DimFileNumber, "AcDbLine")

        PrintLine(DimFileNumber, " 10")
        PrintLine(DimFileNumber, Trim(Str(inX1)))

        PrintLine(DimFileNumber, " 20")
        PrintLine(DimFileNumber, Trim(Str(inY1)))

        PrintLine(DimFileNumber, " 30")
        PrintLine(DimFileNumber, "0.0")

        '  Write End Point of Line
        PrintLine(DimFileNumber, " 11")
        PrintLine(DimFileNumber, Trim(Str(inX2)))

        PrintLine(DimFileNumber, " 21")
        PrintLine(DimFileNumber, Trim(Str(inY2)))

        PrintLine(DimFileNumber, " 31")
        PrintLine(DimFileNumber, "0.0")

    End Sub
    ''' <summary>
    ''' Writes an arrowhead as a SOLID on layer 0 with BYBLOCK linetype and color, using the
    ''' polygon's first three points (1-based).
    ''' </summary>
    Private Sub WriteDimLineArrowHeadTriangle(ByVal inPg As cPolygon2D)

        PrintLine(DimFileNumber, "0")
        PrintLine(DimFileNumber, "SOLID")

        PrintLine(DimFileNumber, "  5")               ' handle
        PrintLine(DimFileNumber, Hex(Jhandle))
        Jhandle += 1

        PrintLine(DimFileNumber, "100")
        PrintLine(DimFileNumber, "AcDbEntity")

        'Layer
        PrintLine(DimFileNumber, "  8")
        PrintLine(DimFileNumber, "0")

        '  Line type and color BYBLOCK
        PrintLine(DimFileNumber, "  6")
        PrintLine(DimFileNumber, LineType_Block)

        PrintLine(DimFileNumber, " 62")
        PrintLine(DimFileNumber, "0")


        'Trace
        PrintLine(DimFileNumber, "100")
        PrintLine(DimFileNumber, "AcDbTrace")

        'Point 1
        PrintLine(DimFileNumber, " 10")
        PrintLine(DimFileNumber, Trim(Str(inPg.Points.Points(1).X)))

        PrintLine(DimFileNumber, " 20")
        PrintLine(DimFileNumber, Trim(Str(inPg.Points.Points(1).Y)))

        PrintLine(DimFileNumber, " 30")
        PrintLine(DimFileNumber, "0.0")

        'Point 2
        PrintLine(DimFileNumber, " 11")
        PrintLine(DimFileNumber, Trim(Str(inPg.Points.Points(2).X)))

        PrintLine(DimFileNumber, " 21")
        PrintLine(DimFileNumber, Trim(Str(inPg.Points.Points(2).Y)))

        PrintLine(DimFileNumber, " 31")
        PrintLine(DimFileNumber, "0.0")

        'Point 3
        PrintLine(DimFileNumber, " 12")
        PrintLine(DimFileNumber, Trim(Str(inPg.Points.Points(3).X)))

        PrintLine(DimFileNumber, " 22")
        PrintLine(DimFileNumber, Trim(Str(inPg.Points.Points(3).Y)))

        PrintLine(DimFileNumber, " 32")
        PrintLine(DimFileNumber, "0.0")

        'Point 4
        PrintLine(DimFileNumber, " 13")
        PrintLine(DimFileNumber, Trim(Str(inPg.Points.Points(1).X)))

        PrintLine(DimFileNumber, " 23")
        PrintLine(DimFileNumber, Trim(Str(inPg.Points.Points(1).Y)))

        PrintLine(DimFileNumber, " 33")
        PrintLine(DimFileNumber, "0.0")

    End Sub

#End Region

End Class
