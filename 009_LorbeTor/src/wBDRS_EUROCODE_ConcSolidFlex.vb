''' <summary>
''' Delegates each capacity parameter get and set, named by a request string and an integer item, to
''' ObjInner from the cWrapper base and returns its integer result untouched. Passing the getter's
''' ByRef Value onward lets the inner value reach the caller. The methods are reachable only through
''' the interface, and both constructors defer to the base.
''' </summary>
Friend Class wBDRS_EUROCODE_ConcSolidFlex
    Inherits cWrapper(Of cBDRS_EUROCODE_ConcSolidFlex)
    Implements cBDRS_EUROCODE_ConcSolidFlex

    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_ConcSolidFlex.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_ConcSolidFlex.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
