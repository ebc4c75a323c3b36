''' <summary>
''' Implements cCaseHyperStatic by passing each call straight to the same-named member of ObjInner
''' from the cWrapper base and returning its Integer result as is. No state is kept between calls.
''' </summary>
Friend Class wCaseHyperStatic
    Inherits cWrapper(Of cCaseHyperStatic)
    Implements cCaseHyperStatic
''' <summary>
''' The ByRef String receives whatever name the inner call writes. That same value can be handed
''' back to SetBaseCase unchanged.
''' </summary>
Private Function GetBaseCase(ByVal Name As String, ByRef HyperStaticCase As String) As Integer Implements cCaseHyperStatic.GetBaseCase
    Return Me.ObjInner.GetBaseCase(Name, HyperStaticCase)
End Function
Private Function SetBaseCase(ByVal Name As String, ByVal HyperStaticCase As String) As Integer Implements cCaseHyperStatic.SetBaseCase
    Return Me.ObjInner.SetBaseCase(Name, HyperStaticCase)
End Function
Private Function SetCase(ByVal Name As String) As Integer Implements cCaseHyperStatic.SetCase
    Return Me.ObjInner.SetCase(Name)
End Function
    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub
    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
