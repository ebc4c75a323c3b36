''' <summary>
''' Passes layout-line queries straight to ObjInner: GetNameList lists the names, and
''' GetLayoutLineDataGeneral returns the data for one named line.
''' </summary>
Friend Class wBridgeLayoutLine
    Inherits cWrapper(Of LorbeTor.cBridgeLayoutLine)
    Implements LorbeTor.cBridgeLayoutLine
    ''' <summary>
    ''' Every argument after Name is ByRef, nine outputs from CoordSys to Z, so the caller receives
    ''' all of them from one call.
    ''' </summary>
    Function GetLayoutLineDataGeneral(ByVal Name As String, ByRef CoordSys As String, ByRef InitStation As Double, ByRef InitBearing As String, ByRef InitBearingVal As Double, ByRef InitGrade As Double, ByRef EndStation As Double, ByRef X As Double, ByRef Y As Double, ByRef Z As Double) As Integer Implements LorbeTor.cBridgeLayoutLine.GetLayoutLineDataGeneral
        GetLayoutLineDataGeneral = ObjInner.GetLayoutLineDataGeneral(Name, CoordSys, InitStation, InitBearing, InitBearingVal, InitGrade, EndStation, X, Y, Z)
    End Function
    Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements LorbeTor.cBridgeLayoutLine.GetNameList
        GetNameList = ObjInner.GetNameList(NumberNames, MyName)
    End Function
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
