Imports System.Reflection
Imports Xunit
Imports CybeVo

''' <summary>
''' Cuts the symmetric part out of an outline, as the mesher does before it meshes a loop that is
''' symmetric about its axes. The outline type is internal to the mesher, so it is reached by reflection.
''' </summary>
Public Class StrRalladorOutlineTests

    Private Shared ReadOnly Util As Type = GetType(Class1).Assembly.GetType("CybeVo.modStrRalladorUtil")
    Private Shared ReadOnly AreaType As Type = Util.GetNestedType("udtSpArea", BindingFlags.NonPublic)
    Private Shared ReadOnly PointType As Type = Util.GetNestedType("udtSpPoint", BindingFlags.Public Or BindingFlags.NonPublic)

    ''' <summary>Calls the named cutter on the outline (x, y) and returns the area the cut part encloses.</summary>
    Private Shared Function CutArea(cutter As String, x() As Double, y() As Double) As Double
        Dim pts = Array.CreateInstance(PointType, x.Length + 1)
        For i = 1 To x.Length
            Dim p As ValueType = CType(Activator.CreateInstance(PointType), ValueType)
            PointType.GetField("X").SetValue(p, x(i - 1))
            PointType.GetField("Y").SetValue(p, y(i - 1))
            pts.SetValue(p, i)
        Next
        Dim area As ValueType = CType(Activator.CreateInstance(AreaType), ValueType)
        AreaType.GetField("TotalPoints").SetValue(area, x.Length)
        AreaType.GetField("Points").SetValue(area, pts)
        Dim cut = AreaType.GetMethod(cutter, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(area, {area, 100.0})
        Dim n = CInt(AreaType.GetField("TotalPoints").GetValue(cut))
        Dim cp = CType(AreaType.GetField("Points").GetValue(cut), Array)
        Dim a As Double = 0
        For i = 1 To n
            Dim p = cp.GetValue(i), q = cp.GetValue(If(i = n, 1, i + 1))
            a += CDbl(PointType.GetField("X").GetValue(p)) * CDbl(PointType.GetField("Y").GetValue(q)) -
                 CDbl(PointType.GetField("X").GetValue(q)) * CDbl(PointType.GetField("Y").GetValue(p))
        Next
        Return a / 2
    End Function

    ' A 10 x 6 rectangle about the origin with a point halfway up each short side, listed from its
    ' upper-left corner: the last edge runs from (5, 3) back across the Y axis. Turned a quarter
    ' turn, its last edge runs from (-3, 5) back across the X axis.
    <Theory>
    <InlineData("FindOneFourthSymmetricalAreaAboutXY", False, 15.0)>
    <InlineData("FindHalfSymmetricalAreaAboutY", False, 30.0)>
    <InlineData("FindHalfSymmetricalAreaAboutX", True, 30.0)>
    Public Sub PartCutFromRectangleKeepsTheCornerBeforeItsClosingEdge(cutter As String, turned As Boolean, expected As Double)
        Dim x() As Double = {-5, -5, -5, 5, 5, 5}, y() As Double = {3, 0, -3, -3, 0, 3}
        If turned Then
            Assert.Equal(expected, CutArea(cutter, y.Select(Function(v) -v).ToArray, x), 9)
        Else
            Assert.Equal(expected, CutArea(cutter, x, y), 9)
        End If
    End Sub

End Class
