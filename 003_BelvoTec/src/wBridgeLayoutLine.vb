''' <summary>
''' Wraps the layout-line interface with two pass-through calls. GetNameList lists the lines, and
''' GetLayoutLineDataGeneral returns one line's coordinate system, stations, bearing, grade and X,
''' Y, Z through ByRef outputs. Both return the inner object's status code unchanged and check
''' nothing themselves.
''' </summary>
Friend Class wBridgeLayoutLine
Inherits cWrapper(Of cBridgeLayoutLine)
Implements cBridgeLayoutLine


    Private Function GetLayoutLineDataGeneral(ByVal Name As String, ByRef CoordSys As String, ByRef InitStation As Double, ByRef InitBearing As String, ByRef InitBearingVal As Double, ByRef InitGrade As Double, ByRef EndStation As Double, ByRef X As Double, ByRef Y As Double, ByRef Z As Double) As Integer Implements cBridgeLayoutLine.GetLayoutLineDataGeneral
        Return ObjInner.GetLayoutLineDataGeneral(Name, CoordSys, InitStation, InitBearing, InitBearingVal, InitGrade, EndStation, X, Y, Z)
    End Function

    Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName As String()) As Integer Implements cBridgeLayoutLine.GetNameList
        Return ObjInner.GetNameList(NumberNames, MyName)
    End Function

    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
