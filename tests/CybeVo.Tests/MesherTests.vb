Imports Xunit
Imports CybeVo

''' <summary>
''' Meshes slabs through Class1, the mesher's public entry, and checks the mesh's geometry.
''' </summary>
Public Class MesherTests

    ''' <summary>Input of Class1.DoMeshing, built up point by point and line by line (arrays from index 1).</summary>
    Friend Class SlabInput
        Public X As New List(Of Double) From {0}, Y As New List(Of Double) From {0}
        Public Pt1 As New List(Of Integer) From {0}, Pt2 As New List(Of Integer) From {0}
        Public Stp As New List(Of Double) From {0}, EType As New List(Of Integer) From {0}
        Public SNo As New List(Of Integer) From {0}, SType As New List(Of Integer) From {0}
        Public Start As New List(Of Integer) From {0}, Last As New List(Of Integer) From {0}
        Public List As New List(Of Integer) From {0}

        Public Function Point(px As Double, py As Double) As Integer
            X.Add(px) : Y.Add(py)
            Return X.Count - 1
        End Function

        Public Function Line(a As Integer, b As Integer, stepSize As Double, Optional arcThrough As Integer = 0) As Integer
            Pt1.Add(a) : Pt2.Add(b) : Stp.Add(stepSize) : EType.Add(arcThrough)
            Return Pt1.Count - 1
        End Function

        ''' <summary>A closed loop through the given points, one line each.</summary>
        Public Function LoopOf(stepSize As Double, ParamArray pts() As Integer) As Integer()
            Dim ls(pts.Length - 1) As Integer
            For i = 0 To pts.Length - 1
                ls(i) = Line(pts(i), pts((i + 1) Mod pts.Length), stepSize)
            Next
            Return ls
        End Function

        Public Sub Row(subregion As Integer, kind As Integer, lines() As Integer)
            SNo.Add(subregion) : SType.Add(kind)
            Start.Add(List.Count) : List.AddRange(lines) : Last.Add(List.Count - 1)
        End Sub

        Public Function Mesh(mesher As Class1, ByRef retC() As Integer) As Boolean
            Dim cl As Integer = 0, ds As Integer = 0, sc As Integer = 0, fr As Integer = 0, mb As Integer = 0, dl As Integer = 1
            Dim nP As Integer = X.Count - 1, nT As Integer = 0, nL As Integer = Pt1.Count - 1, nS As Integer = SNo.Count - 1
            Dim pNo(nP) As Integer
            For i = 1 To nP : pNo(i) = i : Next
            Dim lNo(nL) As Integer, seg(nL) As Integer
            For i = 1 To nL : lNo(i) = i : Next
            Dim ref(nS) As Double
            For i = 1 To nS : ref(i) = 0.35 : Next
            Dim tNo(0) As Integer, xt(0) As Double, yt(0) As Double, rNo(0) As Integer, tStp(0) As Double, rad(0) As Double
            Dim estSize(1) As Integer
            ReDim retC(1)
            Return mesher.DoMeshing(cl, ds, sc, fr, mb, nP, nT, nL, nS, dl, pNo, X.ToArray, Y.ToArray, tNo, xt, yt, rNo, tStp, rad,
                                    lNo, Pt1.ToArray, Pt2.ToArray, Stp.ToArray, seg, SNo.ToArray, ref, SType.ToArray, List.ToArray,
                                    Start.ToArray, Last.ToArray, EType.ToArray, estSize, retC)
        End Function
    End Class

    Friend Shared Function NewMesher(maxSize As Double) As Class1
        Dim m As New Class1 With {.Run_MaxMeshSize = maxSize, .Program_Name = "tests", .PointTolerance = 0.001}
        Class1.Dimensions_LengthTol = 0.001
        m.initialize()
        Return m
    End Function

    Private Shared Function ElementArea(m As Class1, e As Integer) As Double
        Dim ns() As Integer = {m.ElemNodeI(e), m.ElemNodeJ(e), m.ElemNodeK(e), m.ElemNodeL(e)}
        Dim a As Double = 0
        Dim corners = ns.Where(Function(n) n > 0).Distinct().ToArray
        For i = 0 To corners.Length - 1
            Dim p = corners(i), q = corners((i + 1) Mod corners.Length)
            a += m.CordX(p) * m.CordY(q) - m.CordX(q) * m.CordY(p)
        Next
        Return a / 2
    End Function

    <Fact>
    Public Sub RectangleMeshesIntoQuadsCoveringItsArea()
        Dim s As New SlabInput
        Dim p1 = s.Point(0, 0), p2 = s.Point(10, 0), p3 = s.Point(10, 6), p4 = s.Point(0, 6)
        s.Row(1, 0, s.LoopOf(1.0, p1, p2, p3, p4))
        Dim m = NewMesher(1.0)
        Dim retC() As Integer = Nothing
        Assert.True(s.Mesh(m, retC), "return code " & retC(1))
        Assert.True(m.NumberElements >= 40, "elements " & m.NumberElements)
        Dim total As Double = 0
        For e = 1 To m.NumberElements
            Dim a = ElementArea(m, e)
            Assert.True(a > 0, "element " & e & " is not counterclockwise")
            total += a
        Next
        Assert.Equal(60.0, total, 6)
    End Sub

End Class
