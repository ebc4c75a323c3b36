Imports System.IO

''' <summary>DWG export through cDWGWriter, which drives the CAD program found by CreateObject (the stand-in here).</summary>
Public Class DWGExportTests

    <Fact>
    Public Sub DrivesTheCADProgramAndSavesTheDrawing()
        ' CreateObject finds the stand-in's ProgID among the loaded assemblies.
        Reflection.Assembly.Load("AutoCADStandIn")
        Dim f As String = Path.Combine(Path.GetTempPath, "nautil_" & Guid.NewGuid.ToString("N") & ".dwg")
        Dim dp As New sDrawProperties(Color.Red) With {.Layer = "Beams"}
        Dim w As New cDWGWriter(f, {"", "Beams"}, {"", "5"})
        Assert.Equal(FunctionResponse.OK, w.Initialize())
        w.WriteLine2D(New cLine2D(0, 0, 10, 0) With {.DrawProps = dp})
        w.WriteCircle2D(New sPoint2D(5, 5), 2, dp)
        w.WriteDimLine2D(New cDimLine2D(New sPoint2D(0, 0), New sPoint2D(10, 0), New sPoint2D(5, 2), "10") With {.DrawProps = dp})
        w.FinalizeWrite()
        Dim lines() As String = File.ReadAllLines(f)
        File.Delete(f)
        Assert.Contains("LAYER Beams 5", lines)
        Assert.Contains("LAYER General 2", lines)
        Assert.Contains(lines, Function(l) l.StartsWith("LINE Beams ") AndAlso l.EndsWith(" 0 0 0 10 0 0"))
        ' The writer gives the circle no layer, so it stays on the CAD program's layer 0.
        Assert.Contains("CIRCLE 0 256 ByLayer 5 5 0 2", lines)
        Assert.Contains("DIMALIGNED Beams 256 ByLayer 0 2 0 10 2 0 10 0 0 ""10""", lines)
    End Sub

End Class
