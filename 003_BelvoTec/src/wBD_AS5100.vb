''' <summary>
''' Forwards preference reads and writes, keyed by Item alone with no request or object name, to the
''' inner object and returns its status code unchanged.
''' </summary>
Friend Class wBD_AS5100
    Inherits cWrapper(Of cBD_AS5100)
    Implements cBD_AS5100


    Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBD_AS5100.GetPreference
        Return ObjInner.GetPreference(Item, Value)
    End Function

    Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBD_AS5100.SetPreference
        Return ObjInner.SetPreference(Item, Value)
    End Function

    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class
