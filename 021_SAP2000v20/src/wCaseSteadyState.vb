''' <summary>
''' Forwards steady-state load case settings, keyed by case name, to an inner object. Damping
''' (constant, interpolated over frequency, plus a type query), the frequency set, the initial case
''' and the applied loads each have a getter and a setter. Each of them passes its arguments
''' straight to ObjInner and returns its integer result. The wrapper keeps no state of its own, and
''' nothing here enforces an order between these calls.
''' </summary>
Friend Class wCaseSteadyState
    Inherits cWrapper(Of cCaseSteadyState)
    Implements cCaseSteadyState

    ''' <summary>
    ''' Members are Private but implement the interface, so callers reach them only through a
    ''' cCaseSteadyState reference.
    ''' </summary>
    Private Function GetDampConstant(Name As String, ByRef HysConMassCoeff As Double, ByRef HysConStiffCoeff As Double) As Integer Implements cCaseSteadyState.GetDampConstant
        Return ObjInner.GetDampConstant(Name, HysConMassCoeff, HysConStiffCoeff)
    End Function

    ''' <summary>
    ''' HysIntNumFreqs and the three arrays come back through the ByRef chain, and the wrapper does
    ''' not compare the count with the array lengths.
    ''' </summary>
    Private Function GetDampInterpolated(Name As String, ByRef HysIntFreqUnits As Integer, ByRef HysIntNumFreqs As Integer, ByRef HysIntFreq() As Double, ByRef HysIntMassCoeff() As Double, ByRef HysIntStiffCoeff() As Double) As Integer Implements cCaseSteadyState.GetDampInterpolated
        Return ObjInner.GetDampInterpolated(Name, HysIntFreqUnits, HysIntNumFreqs, HysIntFreq, HysIntMassCoeff, HysIntStiffCoeff)
    End Function

    Private Function GetDampType(Name As String, ByRef DampType As Integer) As Integer Implements cCaseSteadyState.GetDampType
        Return ObjInner.GetDampType(Name, DampType)
    End Function

    ''' <summary>
    ''' Returns the frequency range and step count, the three flags, the modal case, and two
    ''' count-plus-array pairs for the modal deviations and the specified frequencies. All of them
    ''' are written by the inner call into the caller's variables.
    ''' </summary>
    Private Function GetFreqData(Name As String, ByRef FreqFirst As Double, ByRef FreqLast As Double, ByRef FreqNumIncs As Integer, ByRef FreqAddModal As Boolean, ByRef FreqAddModalDev As Boolean, ByRef FreqAddSpecified As Boolean, ByRef ModalCase As String, ByRef FreqNumModalDev As Integer, ByRef FreqModalDev() As Double, ByRef FreqNumSpecified As Integer, ByRef FreqSpecified() As Double) As Integer Implements cCaseSteadyState.GetFreqData
        Return ObjInner.GetFreqData(Name, FreqFirst, FreqLast, FreqNumIncs, FreqAddModal, FreqAddModalDev, FreqAddSpecified, ModalCase, FreqNumModalDev, FreqModalDev, FreqNumSpecified, FreqSpecified)
    End Function

    Private Function GetInitialCase(Name As String, ByRef InitialCase As String) As Integer Implements cCaseSteadyState.GetInitialCase
        Return ObjInner.GetInitialCase(Name, InitialCase)
    End Function

    ''' <summary>
    ''' NumberLoads and the seven arrays come back exactly as the inner call writes them; the
    ''' wrapper neither reads nor reshapes them.
    ''' </summary>
    Private Function GetLoads(Name As String, ByRef NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef Func() As String, ByRef SF() As Double, ByRef PhaseAngle() As Double, ByRef CSys() As String, ByRef Ang() As Double) As Integer Implements cCaseSteadyState.GetLoads
        Return ObjInner.GetLoads(Name, NumberLoads, LoadType, LoadName, Func, SF, PhaseAngle, CSys, Ang)
    End Function

    Private Function SetCase(Name As String) As Integer Implements cCaseSteadyState.SetCase
        Return ObjInner.SetCase(Name)
    End Function

    Private Function SetDampConstant(Name As String, HysConMassCoeff As Double, HysConStiffCoeff As Double) As Integer Implements cCaseSteadyState.SetDampConstant
        Return ObjInner.SetDampConstant(Name, HysConMassCoeff, HysConStiffCoeff)
    End Function

    ''' <summary>
    ''' The count is passed by value but the arrays ByRef, so if the inner call replaces an array,
    ''' the caller's variable ends up holding the new one.
    ''' </summary>
    Private Function SetDampInterpolated(Name As String, HysIntFreqUnits As Integer, HysIntNumFreqs As Integer, ByRef HysIntFreq() As Double, ByRef HysIntMassCoeff() As Double, ByRef HysIntStiffCoeff() As Double) As Integer Implements cCaseSteadyState.SetDampInterpolated
        Return ObjInner.SetDampInterpolated(Name, HysIntFreqUnits, HysIntNumFreqs, HysIntFreq, HysIntMassCoeff, HysIntStiffCoeff)
    End Function

    Private Function SetFreqData(Name As String, FreqFirst As Double, FreqLast As Double, FreqNumIncs As Integer, FreqAddModal As Boolean, FreqAddModalDev As Boolean, FreqAddSpecified As Boolean, ModalCase As String, FreqNumModalDev As Integer, ByRef FreqModalDev() As Double, FreqNumSpecified As Integer, ByRef FreqSpecified() As Double) As Integer Implements cCaseSteadyState.SetFreqData
        Return ObjInner.SetFreqData(Name, FreqFirst, FreqLast, FreqNumIncs, FreqAddModal, FreqAddModalDev, FreqAddSpecified, ModalCase, FreqNumModalDev, FreqModalDev, FreqNumSpecified, FreqSpecified)
    End Function

    Private Function SetInitialCase(Name As String, InitialCase As String) As Integer Implements cCaseSteadyState.SetInitialCase
        Return ObjInner.SetInitialCase(Name, InitialCase)
    End Function

    ''' <summary>
    ''' NumberLoads is passed on as given, with no check here against the lengths of the seven
    ''' arrays.
    ''' </summary>
    Private Function SetLoads(Name As String, NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef Func() As String, ByRef SF() As Double, ByRef PhaseAngle() As Double, ByRef CSys() As String, ByRef Ang() As Double) As Integer Implements cCaseSteadyState.SetLoads
        Return ObjInner.SetLoads(Name, NumberLoads, LoadType, LoadName, Func, SF, PhaseAngle, CSys, Ang)
    End Function

    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
