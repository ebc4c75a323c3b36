''' <summary>
''' Forwards the pour name-list query to the wrapped inner object, returning its status code and
''' passing the ByRef count and name array straight through.
''' </summary>
Friend Class wBridgeConcretePour
Inherits cWrapper(Of cBridgeConcretePour)
Implements cBridgeConcretePour


    Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName As String()) As Integer Implements cBridgeConcretePour.GetNameList
        Return ObjInner.GetNameList(NumberNames, MyName)
    End Function

    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
