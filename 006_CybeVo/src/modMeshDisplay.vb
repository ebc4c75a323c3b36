''' <summary>
''' Module-level forms of udtSpArea's test displays and of its area check, as modMesh calls them.
''' </summary>
Partial Module modMesh

    Friend Sub DisplayAreasForTesting(ByVal n As Integer, ByVal barea As udtSpArea, ByVal cans() As udtSpArea,
                                      Optional ByVal Fill As Boolean = False,
                                      Optional ByVal ShowElementNumber As Boolean = False,
                                      Optional ByVal UsePointNumber As Boolean = False)
        barea.DisplayAreasForTesting(n, barea, cans, Fill, ShowElementNumber, UsePointNumber)
    End Sub

    ''' <summary>Same display, with the nodes numbered by the points' own n.</summary>
    Friend Sub DisplayAreasForTestingUsePointsNumber(ByVal n As Integer, ByVal barea As udtSpArea, ByVal cans() As udtSpArea,
                                                     Optional ByVal Fill As Boolean = False,
                                                     Optional ByVal ShowElementNumber As Boolean = False)
        barea.DisplayAreasForTesting(n, barea, cans, Fill, ShowElementNumber, True)
    End Sub

    ''' <summary>
    ''' True when the elements cans(1..tot) do not add up to the plan area of barea, within the
    ''' length tolerance times the area's perimeter.
    ''' </summary>
    Friend Function FindAreaVsMeshGeometryAreaDifference(ByVal barea As udtSpArea, ByVal tot As Integer, ByVal cans() As udtSpArea) As Boolean
        Dim whole As Double = Math.Abs(barea.CalculateAreaXY(False))
        Dim parts As Double = 0
        For i = 1 To Math.Min(tot, UBound(cans))
            parts += Math.Abs(cans(i).CalculateAreaXY(False))
        Next
        Dim perimeter As Double = 0
        For i = 1 To barea.TotalPoints
            Dim j As Integer = If(i = barea.TotalPoints, 1, i + 1)
            perimeter += Math.Sqrt((barea.Points(j).X - barea.Points(i).X) ^ 2 + (barea.Points(j).Y - barea.Points(i).Y) ^ 2)
        Next
        Return Math.Abs(whole - parts) > Dimensions.LengthTol * Math.Max(perimeter, 1.0#)
    End Function

End Module
