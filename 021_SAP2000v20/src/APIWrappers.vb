Option Strict Off
Option Explicit On

''' <summary>
''' Passes cCaseStaticNonlinearMultistep on to the program's load case, like the other case wrappers
''' (API_Case.vb); the interface has no member yet.
''' </summary>
Friend Class wCaseStaticNonlinearMultistep
    Inherits cWrapper(Of cCaseStaticNonlinearMultistep)
    Implements cCaseStaticNonlinearMultistep
    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
