''' <summary>
''' Implements cFunctionTH by passing each Get and Set call to the same-named member of ObjInner
''' from the cWrapper base and returning its Integer status unchanged. Each function shape has a Get
''' and Set pair with matching parameter order: cosine, ramp, sawtooth, sine, triangular, user, user
''' periodic, and file-based in two forms. The Get side returns values through ByRef parameters and
''' the Set side takes them ByVal, except for arrays, which are ByRef on both sides. No state is
''' held here.
''' </summary>
Friend Class wFunctionTH
    Inherits cWrapper(Of cFunctionTH)
    Implements cFunctionTH
Private Function GetCosine(ByVal Name As String, ByRef CosineP As Double, ByRef CosineSteps As Integer, ByRef CosineCycles As Integer, ByRef CosineAmp As Double) As Integer Implements cFunctionTH.GetCosine
    Return Me.ObjInner.GetCosine(Name, CosineP, CosineSteps, CosineCycles, CosineAmp)
End Function
''' <summary>
''' FreeFormat comes back as a Boolean and NumberFixed as an Integer. No Dt is returned here;
''' GetFromFile_1 is the member that also returns Dt.
''' </summary>
Private Function GetFromFile(ByVal Name As String, ByRef FileName As String, ByRef HeadLines As Integer, ByRef PreChars As Integer, ByRef PointsPerLine As Integer, ByRef ValueType As Integer, ByRef FreeFormat As Boolean, ByRef NumberFixed As Integer) As Integer Implements cFunctionTH.GetFromFile
    Return Me.ObjInner.GetFromFile(Name, FileName, HeadLines, PreChars, PointsPerLine, ValueType, FreeFormat, NumberFixed)
End Function
''' <summary>
''' This member matches GetFromFile with an extra ByRef Dt at the end. The two are separate
''' interface members, and choosing one does not affect the other.
''' </summary>
Private Function GetFromFile_1(ByVal Name As String, ByRef FileName As String, ByRef HeadLines As Integer, ByRef PreChars As Integer, ByRef PointsPerLine As Integer, ByRef ValueType As Integer, ByRef FreeFormat As Boolean, ByRef NumberFixed As Integer, ByRef Dt As Double) As Integer Implements cFunctionTH.GetFromFile_1
    Return Me.ObjInner.GetFromFile_1(Name, FileName, HeadLines, PreChars, PointsPerLine, ValueType, FreeFormat, NumberFixed, Dt)
End Function
Private Function GetRamp(ByVal Name As String, ByRef RampTime As Double, ByRef RampAmp As Double, ByRef RampMaxTime As Double) As Integer Implements cFunctionTH.GetRamp
    Return Me.ObjInner.GetRamp(Name, RampTime, RampAmp, RampMaxTime)
End Function
''' <summary>
''' SawP, SawTime and SawAmp are all ByRef Doubles, so their positions, not their types, keep them
''' apart.
''' </summary>
Private Function GetSawtooth(ByVal Name As String, ByRef SawP As Double, ByRef SawTime As Double, ByRef SawCycles As Integer, ByRef SawAmp As Double) As Integer Implements cFunctionTH.GetSawtooth
    Return Me.ObjInner.GetSawtooth(Name, SawP, SawTime, SawCycles, SawAmp)
End Function
Private Function GetSine(ByVal Name As String, ByRef SineP As Double, ByRef SineSteps As Integer, ByRef SineCycles As Integer, ByRef SineAmp As Double) As Integer Implements cFunctionTH.GetSine
    Return Me.ObjInner.GetSine(Name, SineP, SineSteps, SineCycles, SineAmp)
End Function
Private Function GetTriangular(ByVal Name As String, ByRef TriP As Double, ByRef TriCycles As Integer, ByRef TriAmp As Double) As Integer Implements cFunctionTH.GetTriangular
    Return Me.ObjInner.GetTriangular(Name, TriP, TriCycles, TriAmp)
End Function
''' <summary>
''' MyTime and Value are ByRef arrays that the inner call fills alongside NumberItems. The caller
''' sees any replacement array, and the lengths are not checked against the count here.
''' </summary>
Private Function GetUser(ByVal Name As String, ByRef NumberItems As Integer, ByRef MyTime() As Double, ByRef Value() As Double) As Integer Implements cFunctionTH.GetUser
    Return Me.ObjInner.GetUser(Name, NumberItems, MyTime, Value)
End Function
''' <summary>
''' UPCycles comes before NumberItems. Both are Integer, so swapping them at a call site would
''' compile without warning.
''' </summary>
Private Function GetUserPeriodic(ByVal Name As String, ByRef UPCycles As Integer, ByRef NumberItems As Integer, ByRef MyTime() As Double, ByRef Value() As Double) As Integer Implements cFunctionTH.GetUserPeriodic
    Return Me.ObjInner.GetUserPeriodic(Name, UPCycles, NumberItems, MyTime, Value)
End Function
Private Function SetCosine(ByVal Name As String, ByVal CosineP As Double, ByVal CosineSteps As Integer, ByVal CosineCycles As Integer, ByVal CosineAmp As Double) As Integer Implements cFunctionTH.SetCosine
    Return Me.ObjInner.SetCosine(Name, CosineP, CosineSteps, CosineCycles, CosineAmp)
End Function
''' <summary>
''' NumberFixed defaults to 10. A call that omits it, such as SetFromFile(n, f, 1, 0, 1, 1, True),
''' forwards NumberFixed = 10 explicitly to ObjInner.
''' </summary>
Private Function SetFromFile(ByVal Name As String, ByVal FileName As String, ByVal HeadLines As Integer, ByVal PreChars As Integer, ByVal PointsPerLine As Integer, ByVal ValueType As Integer, ByVal FreeFormat As Boolean, Optional ByVal NumberFixed As Integer = 10) As Integer Implements cFunctionTH.SetFromFile
    Return Me.ObjInner.SetFromFile(Name, FileName, HeadLines, PreChars, PointsPerLine, ValueType, FreeFormat, NumberFixed)
End Function
''' <summary>
''' Both trailing parameters are Optional. Omitting both forwards NumberFixed = 10 and Dt = 0.02.
''' Because VB fills optional parameters by position, a caller who wants to set Dt alone must still
''' supply NumberFixed or name Dt explicitly.
''' </summary>
Private Function SetFromFile_1(ByVal Name As String, ByVal FileName As String, ByVal HeadLines As Integer, ByVal PreChars As Integer, ByVal PointsPerLine As Integer, ByVal ValueType As Integer, ByVal FreeFormat As Boolean, Optional ByVal NumberFixed As Integer = 10, Optional ByVal Dt As Double = 0.02R) As Integer Implements cFunctionTH.SetFromFile_1
    Return Me.ObjInner.SetFromFile_1(Name, FileName, HeadLines, PreChars, PointsPerLine, ValueType, FreeFormat, NumberFixed, Dt)
End Function
''' <summary>
''' RampTime, RampAmp and RampMaxTime are forwarded as given; no relation between them is checked
''' here.
''' </summary>
Private Function SetRamp(ByVal Name As String, ByVal RampTime As Double, ByVal RampAmp As Double, ByVal RampMaxTime As Double) As Integer Implements cFunctionTH.SetRamp
    Return Me.ObjInner.SetRamp(Name, RampTime, RampAmp, RampMaxTime)
End Function
Private Function SetSawtooth(ByVal Name As String, ByVal SawP As Double, ByVal SawTime As Double, ByVal SawCycles As Integer, ByVal SawAmp As Double) As Integer Implements cFunctionTH.SetSawtooth
    Return Me.ObjInner.SetSawtooth(Name, SawP, SawTime, SawCycles, SawAmp)
End Function
Private Function SetSine(ByVal Name As String, ByVal SineP As Double, ByVal SineSteps As Integer, ByVal SineCycles As Integer, ByVal SineAmp As Double) As Integer Implements cFunctionTH.SetSine
    Return Me.ObjInner.SetSine(Name, SineP, SineSteps, SineCycles, SineAmp)
End Function
Private Function SetTriangular(ByVal Name As String, ByVal TriP As Double, ByVal TriCycles As Integer, ByVal TriAmp As Double) As Integer Implements cFunctionTH.SetTriangular
    Return Me.ObjInner.SetTriangular(Name, TriP, TriCycles, TriAmp)
End Function
''' <summary>
''' MyTime and Value are ByRef even on this setter, so an array replaced by the inner call reaches
''' the caller. NumberItems is forwarded ByVal without comparison to the array lengths.
''' </summary>
Private Function SetUser(ByVal Name As String, ByVal NumberItems As Integer, ByRef MyTime() As Double, ByRef Value() As Double) As Integer Implements cFunctionTH.SetUser
    Return Me.ObjInner.SetUser(Name, NumberItems, MyTime, Value)
End Function
''' <summary>
''' UPCycles and NumberItems are both Integer and forwarded by position, in the same order as in
''' GetUserPeriodic.
''' </summary>
Private Function SetUserPeriodic(ByVal Name As String, ByVal UPCycles As Integer, ByVal NumberItems As Integer, ByRef MyTime() As Double, ByRef Value() As Double) As Integer Implements cFunctionTH.SetUserPeriodic
    Return Me.ObjInner.SetUserPeriodic(Name, UPCycles, NumberItems, MyTime, Value)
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
