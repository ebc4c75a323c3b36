''' <summary>
''' Forwards the storing, reading and deleting of externally supplied frame forces and frame
''' stations through the cExternalAnalysisResults interface, returning each inner Integer status
''' unchanged. No state is kept here; frame names, load cases and step numbers go straight to
''' ObjInner in declared order.
''' </summary>
Friend Class wExternalAnalysisResults
    Inherits cWrapper(Of cExternalAnalysisResults)
    Implements cExternalAnalysisResults
    Private Function DeleteAllFrameForces() As Integer Implements cExternalAnalysisResults.DeleteAllFrameForces
        Return ObjInner.DeleteAllFrameForces()
    End Function
    ''' <summary>
    ''' Name is ByRef, so the inner call can write back into the caller's string variable.
    ''' </summary>
    Private Function DeleteFrameForces(ByRef Name As String) As Integer Implements cExternalAnalysisResults.DeleteFrameForces
        Return ObjInner.DeleteFrameForces(Name)
    End Function
    ''' <summary>
    ''' StepNum is an Integer input; NumberStations and the six force arrays are ByRef outputs of
    ''' one inner call.
    ''' </summary>
    Private Function GetFrameForce(ByVal Name As String, ByVal LoadCase As String, ByVal StepNum As Integer, ByRef NumberStations As Integer, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cExternalAnalysisResults.GetFrameForce
        Return ObjInner.GetFrameForce(Name, LoadCase, StepNum, NumberStations, P, V2, V3, T, M2, M3)
    End Function
    Private Function GetFrameStations(ByRef Name As String, ByRef NumberStations As Integer, ByRef ObjSta() As Double) As Integer Implements cExternalAnalysisResults.GetFrameStations
        Return ObjInner.GetFrameStations(Name, NumberStations, ObjSta)
    End Function
    ''' <summary>
    ''' Count is forwarded alongside the LoadCase array without being compared to the array length
    ''' here.
    ''' </summary>
    Private Function PresetFrameCases(ByRef Name As String, ByVal Count As Integer, ByRef LoadCase() As String) As Integer Implements cExternalAnalysisResults.PresetFrameCases
        Return ObjInner.PresetFrameCases(Name, Count, LoadCase)
    End Function
    ''' <summary>
    ''' The six force arrays are inputs here; no station count is passed, so their lengths are
    ''' whatever the caller supplies.
    ''' </summary>
    Private Function SetFrameForce(ByVal Name As String, ByVal LoadCase As String, ByVal StepNum As Integer, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cExternalAnalysisResults.SetFrameForce
        Return ObjInner.SetFrameForce(Name, LoadCase, StepNum, P, V2, V3, T, M2, M3)
    End Function
    Private Function SetFrameStations(ByRef Name As String, ByRef ObjSta() As Double) As Integer Implements cExternalAnalysisResults.SetFrameStations
        Return ObjInner.SetFrameStations(Name, ObjSta)
    End Function
    ''' <summary>
    ''' All twelve arguments go through in order, with NumberFrameNames before FrameName and
    ''' NumberLoadCases before LoadCase, FirstStep and LastStep; the counts are not checked against
    ''' the array lengths here.
    ''' </summary>
    Private Function SetFrameForceMultiple(ByVal NumberFrameNames As Integer, ByVal FrameName() As String, ByVal NumberLoadCases As Integer, ByVal LoadCase() As String, ByVal FirstStep() As Integer, ByVal LastStep() As Integer, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cExternalAnalysisResults.SetFrameForceMultiple
        Return ObjInner.SetFrameForceMultiple(NumberFrameNames, FrameName, NumberLoadCases, LoadCase, FirstStep, LastStep, P, V2, V3, T, M2, M3)
    End Function
    ''' <summary>
    ''' Passes the inner object and version to cWrapper unchanged.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
