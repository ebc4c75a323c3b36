''' <summary>
''' Forwards Ritz modal case calls behind cCaseModalRitz, returning the inner status unchanged.
''' </summary>
Friend Class wCaseModalRitz
    Inherits cWrapper(Of cCaseModalRitz)
    Implements cCaseModalRitz
''' <summary>
''' Being Private, these members are reachable only through a cCaseModalRitz reference; InitialCase
''' is ByRef, so whatever value the inner call writes is what the caller sees.
''' </summary>
Private Function GetInitialCase(ByVal Name As String, ByRef InitialCase As String) As Integer Implements cCaseModalRitz.GetInitialCase
    Return Me.ObjInner.GetInitialCase(Name, InitialCase)
End Function
''' <summary>
''' All five outputs are ByRef, so any array the inner call assigns or resizes comes back to the
''' caller directly; this method does no copying or length checks.
''' </summary>
Private Function GetLoads(ByVal Name As String, ByRef NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef RitzMaxCyc() As Integer, ByRef TargetPar() As Double) As Integer Implements cCaseModalRitz.GetLoads
    Return Me.ObjInner.GetLoads(Name, NumberLoads, LoadType, LoadName, RitzMaxCyc, TargetPar)
End Function
Private Function GetNumberModes(ByVal Name As String, ByRef MaxModes As Integer, ByRef MinModes As Integer) As Integer Implements cCaseModalRitz.GetNumberModes
    Return Me.ObjInner.GetNumberModes(Name, MaxModes, MinModes)
End Function
Private Function SetCase(ByVal Name As String) As Integer Implements cCaseModalRitz.SetCase
    Return Me.ObjInner.SetCase(Name)
End Function
Private Function SetInitialCase(ByVal Name As String, ByVal InitialCase As String) As Integer Implements cCaseModalRitz.SetInitialCase
    Return Me.ObjInner.SetInitialCase(Name, InitialCase)
End Function
''' <summary>
''' NumberLoads is not compared with the lengths of LoadType, LoadName, RitzMaxCyc and TargetPar.
''' All four are ByRef, so the inner call may replace them.
''' </summary>
Private Function SetLoads(ByVal Name As String, ByVal NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef RitzMaxCyc() As Integer, ByRef TargetPar() As Double) As Integer Implements cCaseModalRitz.SetLoads
    Return Me.ObjInner.SetLoads(Name, NumberLoads, LoadType, LoadName, RitzMaxCyc, TargetPar)
End Function
''' <summary>
''' MaxModes and MinModes are passed on as given, with no range or ordering check in this method.
''' </summary>
Private Function SetNumberModes(ByVal Name As String, ByVal MaxModes As Integer, ByVal MinModes As Integer) As Integer Implements cCaseModalRitz.SetNumberModes
    Return Me.ObjInner.SetNumberModes(Name, MaxModes, MinModes)
End Function
    ''' <summary>
    ''' Takes an untyped object and passes it to the base constructor without a type check of its
    ''' own.
    ''' </summary>
    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub
    ''' <summary>
    ''' This overload passes a channel name string to the base constructor instead.
    ''' </summary>
    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
