Imports System.IO

''' <summary>DWG export through cDWGWriter, which drives the CAD program found by CreateObject (the stand-in here).</summary>
Public Class DWGExportTests

    <Fact>
    Public Sub DrivesTheCADProgramAndSavesTheDrawing()
        ' CreateObject finds the stand-in's ProgID in AutoCADStandIn.dll, which the build puts beside this library.
        Dim f As String = Path.Combine(Path.GetTempPath, "nautil_" & Guid.NewGuid.ToString("N") & ".dwg")
        Dim dp As New sDrawProperties(Color.Red) With {.Layer = "Beams"}
        Dim w As New cDWGWriter(f, {"", "Beams"}, {"", "5"})
        Assert.Equal(FunctionResponse.OK, w.Initialize())
        w.WriteLine2D(New cLine2D(0, 0, 10, 0) With {.DrawProps = dp})
        w.WriteCircle2D(New sPoint2D(5, 5), 2, dp)
        w.WritePolygon2D(New cPolygon2D(New sPoint2D(0, 0), New sPoint2D(4, 0), New sPoint2D(4, 3)) With {.DrawProps = dp})
        w.WriteDimLine2D(New cDimLine2D(New sPoint2D(0, 0), New sPoint2D(10, 0), New sPoint2D(5, 2), "10") With {.DrawProps = dp})
        Dim dimLn As New cDimLine2D(New sPoint2D(2, 1), New sPoint2D(2, 11), New sPoint2D(5, 6), "10") With {.DrawProps = dp}
        w.WriteDimLine2D(dimLn)
        w.WriteArrowPointer(New sPoint2D(0, 0), New sPoint2D(1, 1), New sPoint2D(2, 1), New sArrowHead(eArrowHeadTypes.Simple), dp)
        w.WriteArrowPointer(New sPoint2D(0, 0), New sPoint2D(1, 1), New sPoint2D(2, 1), New sArrowHead(eArrowHeadTypes.Square), dp)
        w.FinalizeWrite()
        Dim lines() As String = File.ReadAllLines(f)
        File.Delete(f)
        Assert.Contains("LAYER Beams 5", lines)
        Assert.Contains("LAYER General 2", lines)
        Assert.Contains(lines, Function(l) l.StartsWith("LINE Beams ") AndAlso l.EndsWith(" 0 0 0 10 0 0"))
        ' The writer gives the circle no layer, so it stays on the CAD program's layer 0.
        Assert.Contains("CIRCLE 0 256 ByLayer 5 5 0 2", lines)
        Assert.Contains("POLYLINE Beams 256 ByLayer 0 0 0 4 0 0 4 3 0 Closed", lines)
        ' The square head has its four corners alone.
        Assert.Contains("POLYLINE Beams 256 ByLayer 1.95 0.95 0 1.95 1.05 0 2.05 1.05 0 2.05 0.95 0 Closed", lines)
        Assert.Contains(lines, Function(l) l.StartsWith("DIMALIGNED Beams 256 ByLayer 0 2 0 10 2 0 10 0 0 TextHeight=0.06") AndAlso l.EndsWith(" ""10"""))
        ' The caller's dimension stays where it was, and the arrow head's lines take the pointer's layer.
        Assert.Equal({2.0, 1.0, 5.0, 6.0}, {dimLn.Pt1.X, dimLn.Pt1.Y, dimLn.Pt3.X, dimLn.Pt3.Y}.Select(Function(v) Math.Round(v, 9)))
        Assert.All(lines.Where(Function(l) l.StartsWith("LINE ")), Sub(l) Assert.StartsWith("LINE Beams ", l))
    End Sub

End Class
