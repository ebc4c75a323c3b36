Imports System.Reflection
Imports Xunit
Imports CybeVo

''' <summary>
''' Line splitting of the mesher's modules, called directly (the modules are Friend, so by reflection).
''' </summary>
Public Class StrRalladorTests

    ' (0,0)-(4,0) and (2,-1)-(2,1) cross at (2,0), point 5: each is split there into two pieces.
    <Fact>
    Public Sub CrossingLinesSplitIntoBothPiecesOfEach()
        MesherTests.NewMesher(1.0)
        Dim asm = GetType(Class1).Assembly
        Dim ptT = asm.GetType("CybeVo.modStrRalladorUtil+udtSpPoint"), lnT = asm.GetType("CybeVo.modStrRalladorUtil+udtSpLine")
        Dim xy() As Double = {0, 0, 4, 0, 2, -1, 2, 1}
        Dim pts = Array.CreateInstance(ptT, 5), lines = Array.CreateInstance(lnT, 3)
        For i = 1 To 4
            Dim p = Activator.CreateInstance(ptT)
            p.n = i : p.X = xy(2 * i - 2) : p.Y = xy(2 * i - 1) : p.alive = True
            pts.SetValue(p, i)
        Next
        For l = 1 To 2
            Dim ln = Activator.CreateInstance(lnT)
            ln.pt1 = pts.GetValue(2 * l - 1) : ln.Pt2 = pts.GetValue(2 * l) : ln.alive = True
            lines.SetValue(ln, l)
        Next
        Dim args() As Object = {2, lines, 4, pts}
        asm.GetType("CybeVo.modMesh").GetMethod("DivideLinesIntersectionBased", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, args)
        Dim got As New List(Of String)
        For k = 1 To CInt(args(0))
            Dim ln = DirectCast(args(1), Array).GetValue(k)
            got.Add(Math.Min(ln.pt1.n, ln.Pt2.n) & "-" & Math.Max(ln.pt1.n, ln.Pt2.n))
        Next
        got.Sort()
        Assert.Equal({"1-5", "2-5", "3-5", "4-5"}, got)
    End Sub

End Class
