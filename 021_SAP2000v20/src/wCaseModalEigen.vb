''' <summary>
''' Implements cCaseModalEigen by forwarding each member to the same-named member of ObjInner held
''' by the cWrapper base. Arguments keep their order and the Integer status is returned without
''' interpretation. Getters and setters come in matching pairs with the same parameter order, with
''' ByRef outputs on the Get side. The class caches nothing and requires no particular call order.
''' </summary>
Friend Class wCaseModalEigen
    Inherits cWrapper(Of cCaseModalEigen)
    Implements cCaseModalEigen
Private Function SetCase(ByVal Name As String) As Integer Implements cCaseModalEigen.SetCase
    Return Me.ObjInner.SetCase(Name)
End Function
Private Function GetInitialCase(ByVal Name As String, ByRef InitialCase As String) As Integer Implements cCaseModalEigen.GetInitialCase
    Return Me.ObjInner.GetInitialCase(Name, InitialCase)
End Function
''' <summary>
''' TargetPar and StaticCorrect are typed arrays, Double and Boolean, passed ByRef. The inner call
''' can therefore fill or replace all four arrays, and the caller sees the result.
''' </summary>
Private Function GetLoads(ByVal Name As String, ByRef NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef TargetPar() As Double, ByRef StaticCorrect() As Boolean) As Integer Implements cCaseModalEigen.GetLoads
    Return Me.ObjInner.GetLoads(Name, NumberLoads, LoadType, LoadName, TargetPar, StaticCorrect)
End Function
''' <summary>
''' MaxModes comes before MinModes. Swapping the two Integer arguments at a call site would compile
''' silently, so the order must be watched.
''' </summary>
Private Function GetNumberModes(ByVal Name As String, ByRef MaxModes As Integer, ByRef MinModes As Integer) As Integer Implements cCaseModalEigen.GetNumberModes
    Return Me.ObjInner.GetNumberModes(Name, MaxModes, MinModes)
End Function
''' <summary>
''' AllowAutoFreqShift is an Integer, not a Boolean, and is forwarded as that raw value.
''' </summary>
Private Function GetParameters(ByVal Name As String, ByRef EigenShiftFreq As Double, ByRef EigenCutOff As Double, ByRef EigenTol As Double, ByRef AllowAutoFreqShift As Integer) As Integer Implements cCaseModalEigen.GetParameters
    Return Me.ObjInner.GetParameters(Name, EigenShiftFreq, EigenCutOff, EigenTol, AllowAutoFreqShift)
End Function
Private Function SetInitialCase(ByVal Name As String, ByVal InitialCase As String) As Integer Implements cCaseModalEigen.SetInitialCase
    Return Me.ObjInner.SetInitialCase(Name, InitialCase)
End Function
Private Function SetLoads(ByVal Name As String, ByVal NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef TargetPar() As Double, ByRef StaticCorrect() As Boolean) As Integer Implements cCaseModalEigen.SetLoads
    Return Me.ObjInner.SetLoads(Name, NumberLoads, LoadType, LoadName, TargetPar, StaticCorrect)
End Function
''' <summary>
''' Both counts pass through as given; no check that MinModes &lt;= MaxModes is made here.
''' </summary>
Private Function SetNumberModes(ByVal Name As String, ByVal MaxModes As Integer, ByVal MinModes As Integer) As Integer Implements cCaseModalEigen.SetNumberModes
    Return Me.ObjInner.SetNumberModes(Name, MaxModes, MinModes)
End Function
Private Function SetParameters(ByVal Name As String, ByVal EigenShiftFreq As Double, ByVal EigenCutOff As Double, ByVal EigenTol As Double, ByVal AllowAutoFreqShift As Integer) As Integer Implements cCaseModalEigen.SetParameters
    Return Me.ObjInner.SetParameters(Name, EigenShiftFreq, EigenCutOff, EigenTol, AllowAutoFreqShift)
End Function
    ''' <summary>
    ''' Both constructors only hand their argument to the matching cWrapper constructor.
    ''' </summary>
    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub
    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
