''' <summary>cColorScaleSet (value to colour) and cEquationBox (text to MathML to layout).</summary>
Public Class DrawingTests

    <Fact>
    Public Sub ColourScaleMapsValuesToBands()
        Dim cs As New cColorScaleSet(1)
        Dim n As Integer = cs.Count
        cs.SetScaleRange(0, n)
        ' Band i starts at i - 1: a value takes the colour of the band it lies in.
        Assert.Equal(cs.GetColor(1), cs.GetColor(-5.0))
        Assert.Equal(cs.GetColor(n), cs.GetColor(n + 5.0))
        Assert.Equal(cs.GetColor(2), cs.GetColor(1.5))
        Assert.Equal({1, 2, n - 1}, {cs.GetColorIndex(0.5), cs.GetColorIndex(1.5), cs.GetColorIndex(n - 1.5)})
        ' An unknown reference ID is grey, an index outside the scale is empty.
        Assert.Equal(Color.LightGray, cs.GetColor("nowhere"))
        Assert.Equal(Color.Empty, cs.GetColor(n + 1))
        ' Equal ends collapse the scale to one colour.
        cs.SetScaleRange(2, 2)
        Assert.Equal(1, cs.Count)
    End Sub

    Private Shared Function Draw(ByVal inBox As cEquationBox) As cEquationBox
        Using bmp As New Bitmap(200, 200), g As Graphics = Graphics.FromImage(bmp)
            Dim v As New cGraphicViewerGDI With {.ProjectedBounds = New sBounds2D(0, 0, 10, 10), .DeviceWidth = 200, .DeviceHeight = 200}
            inBox.Draw2D(g, v)
        End Using
        Return inBox
    End Function

    <Fact>
    Public Sub EquationTextBecomesMathMLAndIsLaidOut()
        Dim eq As New cEquationBox("a^2+b/c", New sPoint2D(1, 1), 0)
        Assert.Contains("<msup>", eq.MathXML)
        Assert.Contains("<mfrac>", eq.MathXML)
        Draw(eq)
        Assert.True(eq.Height > 0)
        ' The fraction stacks its numerator over its denominator.
        Assert.Equal(2, eq.NumberofLines)
    End Sub

    <Fact>
    Public Sub BadEquationDrawsNothingInsteadOfFailing()
        ' A superscript without its script cannot be parsed: the box keeps an empty equation.
        Dim eq As New cEquationBox("a^", New sPoint2D(1, 1), 0)
        Draw(eq)
        Assert.Equal(0.0, eq.Height)
        Assert.Equal(0, eq.NumberofLines)
    End Sub

    <Fact>
    Public Sub FractionDrawsItsNumeratorAboveTheBar()
        Using bmp As New Bitmap(200, 200), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            Dim v As New cGraphicViewerGDI With {.ProjectedBounds = New sBounds2D(0, 0, 10, 10), .DeviceWidth = 200, .DeviceHeight = 200}
            Dim eq As New cEquationBox("<w*L^2>/8", 1, 5, New sTextProperties(Color.Black, "Arial", 14))
            eq.Draw2D(g, v)
            ' Ink per row; the bar is the row with the most. w·L² has more ink than 8.
            Dim ink(199) As Integer
            For y As Integer = 0 To 199
                For x As Integer = 0 To 199
                    If bmp.GetPixel(x, y).GetBrightness < 0.5 Then ink(y) += 1
                Next
            Next
            Dim bar As Integer = Array.IndexOf(ink, ink.Max)
            Assert.True(ink.Take(bar).Sum > 2 * ink.Skip(bar + 1).Sum)
        End Using
    End Sub

    <Fact>
    Public Sub FittedEquationIsDrawnInsideItsRectangle()
        Using bmp As New Bitmap(200, 200), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            Dim v As New cGraphicViewerGDI With {.ProjectedBounds = New sBounds2D(0, 0, 10, 10), .DeviceWidth = 200, .DeviceHeight = 200}
            Dim eq As New cEquationBox("<w*L^2>/8", 1, 7, New sTextProperties(Color.Black, "Arial", 14)) With {.FitInRect = True, .Rectangle = New cRectangle2D(1, 1, 8, 3)}
            eq.Draw2D(g, v)
            ' The rectangle covers device rows 120 to 180.
            Dim inked = Enumerable.Range(0, 200).Where(Function(y) Enumerable.Range(0, 200).Any(Function(x) bmp.GetPixel(x, y).GetBrightness < 0.5)).ToList
            Assert.NotEmpty(inked)
            Assert.InRange(inked.Min, 120, 180)
            Assert.InRange(inked.Max, 120, 180)
        End Using
    End Sub

    <Fact>
    Public Sub DraggingACalloutPointMovesThePointNotTheText()
        Dim co As New cCallOut2D With {.Points = New cPoints2D(2)}
        co.Points(1) = New sPoint2D(0, 0)
        co.Points(2) = New sPoint2D(10, 0)
        Dim ent As New cGrEntCOExtentWithDots(co, True, True, True)
        ent.SizingHandles(1).Selected = True
        ent.OnMouseMove(New sMouseMovement With {.X = 10, .Y = 5}, GrViewerModes.None)
        Assert.Equal(New Double() {10, 5}, {co.Points(2).X, co.Points(2).Y})
        Assert.Equal(New Double() {0, 0}, {co.TextOffset.X, co.TextOffset.Y})
    End Sub

    ''' <summary>Records the values that the drawing formats for its labels.</summary>
    Private Class RecordingUnits
        Inherits cWorkUnitsZENLELIX
        Public ReadOnly Values As New List(Of Double)
        Public Overrides Function FormatValue(ByVal inVal As Double, ByVal inItemType As eDataTypes) As String
            Values.Add(inVal)
            Return MyBase.FormatValue(inVal, inItemType)
        End Function
    End Class

    <Fact>
    Public Sub SelectedSectionLineDrawsItsHandlesInEachSizingMode()
        Dim units As New RecordingUnits, saved = xApp.WorkUnits
        xApp.WorkUnits = units
        Try
            Using bmp As New Bitmap(200, 200), g As Graphics = Graphics.FromImage(bmp)
                Dim v As New cGraphicViewerGDI With {.ProjectedBounds = New sBounds2D(0, 0, 10, 10), .DeviceWidth = 200, .DeviceHeight = 200}
                Dim sl As New cGRSymSectionLine("A", "M1", New sPoint2D(1, 2), New sPoint2D(5, 4)) With {.Selected = True}
                ' AlongY has one handle, at the midpoint.
                sl.SizingDirection = SizingDirectionTypes.AlongY
                sl.Draw2D(g, v)
                Assert.Equal(New Double() {3, 3}, {sl.SizingHandles(0).X, sl.SizingHandles(0).Y})
                ' AlongXY labels each end handle with its own coordinates.
                sl.SizingDirection = SizingDirectionTypes.AlongXY
                sl.Draw2D(g, v)
                Assert.Equal(New Double() {1, 2, 5, 4}, units.Values.ToArray)
            End Using
        Finally
            xApp.WorkUnits = saved
        End Try
    End Sub

End Class
