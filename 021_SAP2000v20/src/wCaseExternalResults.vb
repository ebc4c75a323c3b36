''' <summary>
''' Implements cCaseExternalResults by forwarding SetCase and SetNumberSteps to ObjInner from the
''' cWrapper base, unchanged, and returning ObjInner's Integer status.
''' </summary>
Friend Class wCaseExternalResults
    Inherits cWrapper(Of cCaseExternalResults)
    Implements cCaseExternalResults
Private Function SetCase(ByVal Name As String) As Integer Implements cCaseExternalResults.SetCase
    Return Me.ObjInner.SetCase(Name)
End Function
''' <summary>
''' FirstStep and LastStep are forwarded as given; no ordering between them is checked here.
''' </summary>
Private Function SetNumberSteps(ByVal Name As String, ByVal FirstStep As Integer, ByVal LastStep As Integer) As Integer Implements cCaseExternalResults.SetNumberSteps
    Return Me.ObjInner.SetNumberSteps(Name, FirstStep, LastStep)
End Function
    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub
    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
