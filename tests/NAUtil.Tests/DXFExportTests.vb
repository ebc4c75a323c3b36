Imports System.IO

''' <summary>DXF export through cDXFWriter: New, Initialize, the Write calls, FinalizeWrite.</summary>
Public Class DXFExportTests

    ''' <summary>
    ''' Every writer gets "Beams" as its second layer, paired by position with colour "5".
    ''' </summary>
    Private Shared ReadOnly BeamProps As New sDrawProperties(Color.Red) With {.Layer = "Beams"}

    ''' <summary>Writes a drawing through inWrite and returns its group code / value pairs.</summary>
    Friend Shared Function WriteDrawing(ByVal inWrite As Action(Of cDXFWriter), Optional ByVal inMoreLayers As Integer = 0) As List(Of KeyValuePair(Of Integer, String))
        ' A GUID in the name gives each call its own file, which is deleted once its lines have
        ' been read.
        Dim f As String = Path.Combine(Path.GetTempPath, "nautil_" & Guid.NewGuid.ToString("N") & ".dxf")
        ' Extra layers are named L1 to Ln, each with colour "1". With 0, Range(1, 0) is empty and
        ' only "" and "Beams" are passed; with 11, the writer gets 13 layer names.
        Dim more = Enumerable.Range(1, inMoreLayers)
        Dim w As New cDXFWriter(f, {"", "Beams"}.Concat(more.Select(Function(i) "L" & i)).ToArray, {"", "5"}.Concat(more.Select(Function(i) "1")).ToArray)
        ' The writer must be used in this order: constructor, Initialize, the Write calls, then
        ' FinalizeWrite. Both Initialize and FinalizeWrite must report OK.
        Assert.Equal(FunctionResponse.OK, w.Initialize())
        inWrite(w)
        Assert.Equal(FunctionResponse.OK, w.FinalizeWrite())
        Dim lines() As String = File.ReadAllLines(f)
        File.Delete(f)
        Dim pairs As New List(Of KeyValuePair(Of Integer, String))
        ' A DXF file alternates a group-code line and a value line, so the loop steps by two and
        ' pairs line i with line i + 1. With 5 lines, i takes the values 0 and 2, and the unpaired
        ' last line is dropped. CInt throws on a code line that is not a number.
        For i As Integer = 0 To lines.Length - 2 Step 2
            pairs.Add(New KeyValuePair(Of Integer, String)(CInt(lines(i).Trim), lines(i + 1).Trim))
        Next
        Return pairs
    End Function

    ''' <summary>The entity records of the ENTITIES section, each as its list of pairs.</summary>
    Friend Shared Function Entities(ByVal inPairs As List(Of KeyValuePair(Of Integer, String))) As List(Of List(Of KeyValuePair(Of Integer, String)))
        ' The section starts at the pair with code 2 and value ENTITIES. The records begin right
        ' after it.
        Dim start As Integer = inPairs.FindIndex(Function(p) p.Key = 2 AndAlso p.Value = "ENTITIES")
        Dim outList As New List(Of List(Of KeyValuePair(Of Integer, String)))
        For i As Integer = start + 1 To inPairs.Count - 1
            ' Each code-0 pair opens a new record, except ENDSEC, which ends the section. Every
            ' other pair joins the latest record, so element 0 of a record is its entity type.
            If inPairs(i).Key = 0 Then
                If inPairs(i).Value = "ENDSEC" Then Exit For
                outList.Add(New List(Of KeyValuePair(Of Integer, String)))
            End If
            outList(outList.Count - 1).Add(inPairs(i))
        Next
        Return outList
    End Function

    Private Shared Function Code(ByVal inEnt As List(Of KeyValuePair(Of Integer, String)), ByVal inCode As Integer) As String
        ' First throws when the record has no pair with this code, which fails the calling test.
        Return inEnt.First(Function(p) p.Key = inCode).Value
    End Function

    <Fact>
    Public Sub WritesEachEntityIntoAnAC1014Drawing()
        Dim pairs = WriteDrawing(Sub(w)
                                     w.WriteLine2D(New cLine2D(0, 0, 10, 0) With {.DrawProps = BeamProps})
                                     Dim pl As New cPolyLine2D(3) With {.DrawProps = BeamProps}
                                     pl.Points(1) = New sPoint2D(0, 0) : pl.Points(2) = New sPoint2D(5, 5) : pl.Points(3) = New sPoint2D(10, 0)
                                     w.WritePolyline2D(pl)
                                     w.WritePolygon2D(New cPolygon2D(New sPoint2D(0, 0), New sPoint2D(4, 0), New sPoint2D(4, 3)) With {.DrawProps = BeamProps})
                                     w.WritePoint2D(New sPoint2D(1, 2) With {.DrawProps = BeamProps})
                                     w.WriteTextBox2D(New cTextBox("Span 1", New sPoint2D(2, 2), 0))
                                     w.WriteDimLine2D(New cDimLine2D(New sPoint2D(0, 0), New sPoint2D(10, 0), New sPoint2D(5, 2), "10") With {.DrawProps = BeamProps})
                                     w.WriteCircle2D(New sPoint2D(5, 5), 2, BeamProps)
                                     w.WriteLine3D(New sLine3D(0, 0, 0, 1, 1, 1), BeamProps)
                                     w.WriteRectangle(BeamProps, 0, 0, 3, 2)
                                     w.WriteArrowPointer(New sPoint2D(0, 0), New sPoint2D(1, 1), New sPoint2D(2, 1), New sArrowHead(eArrowHeadTypes.Triangle), BeamProps)
                                 End Sub)
        ' The version is the value of the pair that follows the $ACADVER name.
        Assert.Equal("AC1014", pairs(pairs.FindIndex(Function(p) p.Value = "$ACADVER") + 1).Value)
        ' Only the six section names are kept, in file order, so the assertion checks both that
        ' each section is present and that they come in the expected order.
        Dim sections = pairs.Where(Function(p) p.Key = 2 AndAlso {"HEADER", "CLASSES", "TABLES", "BLOCKS", "ENTITIES", "OBJECTS"}.Contains(p.Value)).Select(Function(p) p.Value)
        Assert.Equal({"HEADER", "CLASSES", "TABLES", "BLOCKS", "ENTITIES", "OBJECTS"}, sections.ToArray)
        ' The drawing must end with the EOF pair.
        Assert.Equal("EOF", pairs.Last.Value)
        Dim ents = Entities(pairs)
        Dim kinds = ents.Select(Function(e) e(0).Value).ToList
        For Each k As String In {"LINE", "LWPOLYLINE", "POINT", "TEXT", "DIMENSION", "CIRCLE"}
            Assert.Contains(k, kinds)
        Next
        ' The first line lies on the given layer and takes that layer's colour.
        Dim firstLine = ents.First(Function(e) e(0).Value = "LINE")
        Assert.Equal("Beams", Code(firstLine, 8))
        Assert.Equal("5", Code(firstLine, 62))
        ' Group code 11 holds the line's end X, which is 10 for a line from (0,0) to (10,0).
        Assert.Equal("10", Code(firstLine, 11))
        ' Each dimension gets its own anonymous block, defined in the BLOCKS section.
        Dim dimBlock As String = Code(ents.First(Function(e) e(0).Value = "DIMENSION"), 2)
        Assert.Contains(pairs, Function(p) p.Key = 2 AndAlso p.Value = dimBlock)
        ' Handles must be unique across the file.
        Dim hList = pairs.Where(Function(p) p.Key = 5).Select(Function(p) p.Value).ToList
        ' The two counts are equal only when no handle value repeats.
        Assert.Equal(hList.Count, hList.Distinct.Count)
    End Sub

    <Fact>
    Public Sub TwelveLayersKeepEveryHandleUnique()
        ' With 11 extra layers, the layer table holds 13 entries, including "" and Beams, and
        ' their handles must still not collide with those of the other objects.
        Dim pairs = WriteDrawing(Sub(w) w.WriteLine2D(New cLine2D(0, 0, 10, 0) With {.DrawProps = BeamProps}), 11)
        Dim hList = pairs.Where(Function(p) p.Key = 5).Select(Function(p) p.Value).ToList
        Assert.Equal(hList.Count, hList.Distinct.Count)
    End Sub

    <Fact>
    Public Sub SquareHeadIsItsFourCorners()
        Dim ents = Entities(WriteDrawing(Sub(w) w.WriteArrowPointer(New sPoint2D(0, 0), New sPoint2D(1, 1), New sPoint2D(2, 1), New sArrowHead(eArrowHeadTypes.Square), BeamProps)))
        ' Group code 90 is the vertex count. The last LWPOLYLINE written here is the square head,
        ' so it must have 4 vertices.
        Assert.Equal("4", Code(ents.Last(Function(e) e(0).Value = "LWPOLYLINE"), 90))
    End Sub

    <Fact>
    Public Sub UnknownLayerTakesColourTwoAndEmptyPolygonWritesNoVertex()
        Dim pairs = WriteDrawing(Sub(w)
                                     ' "Nowhere" is not among the writer's layers, so the line
                                     ' gets colour 2 even though its own colour is blue.
                                     w.WriteLine2D(New cLine2D(0, 0, 1, 1) With {.DrawProps = New sDrawProperties(Color.Blue) With {.Layer = "Nowhere"}})
                                     w.WritePolygon2D(New cPolygon2D() With {.DrawProps = BeamProps})
                                 End Sub)
        Dim ents = Entities(pairs)
        Assert.Equal("2", Code(ents.First(Function(e) e(0).Value = "LINE"), 62))
        Dim poly = ents.First(Function(e) e(0).Value = "LWPOLYLINE")
        ' An empty polygon is still written, with a count of 0 and no code-10 vertex pairs.
        Assert.Equal("0", Code(poly, 90))
        Assert.DoesNotContain(poly, Function(p) p.Key = 10)
    End Sub

    <Fact>
    Public Sub NumbersAndTextsStayReadableAndHeadsStayOnTheirLayer()
        ' Written where numbers take a decimal comma: a vertical dimension, texts with line breaks
        ' and two arrow pointers (head drawn as lines, head drawn as a polygon).
        Dim dimLn As New cDimLine2D(New sPoint2D(2, 1), New sPoint2D(2, 11), New sPoint2D(5, 6), "10") With {.DrawProps = BeamProps}
        Dim fitBox As New cTextBox("Span" & vbCr & "1", New sPoint2D(2, 2), 0, 20) With {.FitInRect = True}
        ' The thread's culture is saved here and restored in Finally, so later tests on this
        ' thread do not run under de-DE.
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim pairs As List(Of KeyValuePair(Of Integer, String))
        ' de-DE writes numbers with a decimal comma, so any number formatted by the current
        ' culture would show a comma.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            pairs = WriteDrawing(Sub(w)
                                     w.WriteDimLine2D(dimLn)
                                     w.WriteTextBox2D(New cTextBox("Span" & vbLf & "1", New sPoint2D(2, 2), 0))
                                     w.WriteTextBox2D(fitBox)
                                     w.WriteArrowPointer(New sPoint2D(0, 0), New sPoint2D(1, 1), New sPoint2D(2, 1), New sArrowHead(eArrowHeadTypes.Simple), BeamProps)
                                     w.WriteArrowPointer(New sPoint2D(0, 0), New sPoint2D(1, 1), New sPoint2D(2, 1), New sArrowHead(eArrowHeadTypes.Triangle), BeamProps)
                                 End Sub)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        ' Codes 10 to 59 carry coordinates, sizes and angles, so none of them may contain a comma.
        Assert.All(pairs.Where(Function(p) p.Key >= 10 AndAlso p.Key < 60), Sub(p) Assert.DoesNotContain(",", p.Value))
        ' At least one of the two texts, with LF and with CR breaks, is written with its break as
        ' a space, giving "Span 1".
        Assert.Contains(pairs, Function(p) p.Key = 1 AndAlso p.Value = "Span 1")
        ' The dimension's caption is turned in radians, and the caller's dimension stays where it was.
        Dim rot As String = pairs.Skip(pairs.FindIndex(Function(p) p.Value = "MTEXT")).First(Function(p) p.Key = 50).Value
        Assert.Equal(Math.PI / 2, Double.Parse(rot, Globalization.CultureInfo.InvariantCulture), 6)
        ' Rounding to 9 places absorbs floating-point noise in the coordinates.
        Assert.Equal({2.0, 1.0, 5.0, 6.0}, {dimLn.Pt1.X, dimLn.Pt1.Y, dimLn.Pt3.X, dimLn.Pt3.Y}.Select(Function(v) Math.Round(v, 9)))
        ' This covers the lines of the simple head and the polygon of the triangle head.
        Assert.All(Entities(pairs).Where(Function(e) {"LINE", "LWPOLYLINE"}.Contains(e(0).Value)), Sub(e) Assert.Equal("Beams", Code(e, 8)))
    End Sub

End Class
