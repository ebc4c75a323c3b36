''' <summary>
''' Exposes the results-output setup of an inner object through the cAnalysisResultsSetup interface
''' by forwarding every call to ObjInner with its arguments unchanged and in the same order, then
''' returning the inner Integer status as it is. The class declares no fields, so nothing is cached
''' here and every Get goes to the inner object. Every member is Private and bound by Implements, so
''' the only way to reach these methods is through a cAnalysisResultsSetup reference. Construction
''' hands the inner object and version to cWrapper, which supplies ObjInner.
''' </summary>
Friend Class wAnalysisResultsSetup
    Inherits cWrapper(Of cAnalysisResultsSetup)
    Implements cAnalysisResultsSetup
    ''' <summary>
    ''' No argument is involved and nothing is checked here; the returned Integer is the inner
    ''' object's status, passed back untouched.
    ''' </summary>
    Private Function DeselectAllCasesAndCombosForOutput() As Integer Implements cAnalysisResultsSetup.DeselectAllCasesAndCombosForOutput
        Return ObjInner.DeselectAllCasesAndCombosForOutput
    End Function
    ''' <summary>
    ''' Selected is ByRef and handed straight to the inner call, so whatever the inner object writes
    ''' into it reaches the caller's variable; the wrapper sets no default of its own first.
    ''' </summary>
    Private Function GetCaseSelectedForOutput(ByVal Name As String, ByRef Selected As Boolean) As Integer Implements cAnalysisResultsSetup.GetCaseSelectedForOutput
        Return ObjInner.GetCaseSelectedForOutput(Name, Selected)
    End Function
    Private Function GetComboSelectedForOutput(ByVal Name As String, ByRef Selected As Boolean) As Integer Implements cAnalysisResultsSetup.GetComboSelectedForOutput
        Return ObjInner.GetComboSelectedForOutput(Name, Selected)
    End Function
    ''' <summary>
    ''' GX, GY and GZ are all ByRef outputs filled by the inner object; this wrapper neither
    ''' initialises nor checks them.
    ''' </summary>
    Private Function GetOptionBaseReactLoc(ByRef GX As Double, ByRef GY As Double, ByRef GZ As Double) As Integer Implements cAnalysisResultsSetup.GetOptionBaseReactLoc
        Return ObjInner.GetOptionBaseReactLoc(GX, GY, GZ)
    End Function
    ''' <summary>
    ''' The start and end numbers and the all flag come back through the three ByRef arguments, in
    ''' the order they are passed to ObjInner.
    ''' </summary>
    Private Function GetOptionBucklingMode(ByRef BuckModeStart As Integer, ByRef BuckModeEnd As Integer, ByRef BuckModeAll As Boolean) As Integer Implements cAnalysisResultsSetup.GetOptionBucklingMode
        Return ObjInner.GetOptionBucklingMode(BuckModeStart, BuckModeEnd, BuckModeAll)
    End Function
    Private Function GetOptionDirectHist(ByRef Value As Integer) As Integer Implements cAnalysisResultsSetup.GetOptionDirectHist
        Return ObjInner.GetOptionDirectHist(Value)
    End Function
    Private Function GetOptionModalHist(ByRef Value As Integer) As Integer Implements cAnalysisResultsSetup.GetOptionModalHist
        Return ObjInner.GetOptionModalHist(Value)
    End Function
    Private Function GetOptionModeShape(ByRef ModeShapeStart As Integer, ByRef ModeShapeEnd As Integer, ByRef ModeShapesAll As Boolean) As Integer Implements cAnalysisResultsSetup.GetOptionModeShape
        Return ObjInner.GetOptionModeShape(ModeShapeStart, ModeShapeEnd, ModeShapesAll)
    End Function
    Private Function GetOptionMultiStepStatic(ByRef Value As Integer) As Integer Implements cAnalysisResultsSetup.GetOptionMultiStepStatic
        Return ObjInner.GetOptionMultiStepStatic(Value)
    End Function
    Private Function GetOptionMultiValuedCombo(ByRef Value As Integer) As Integer Implements cAnalysisResultsSetup.GetOptionMultiValuedCombo
        Return ObjInner.GetOptionMultiValuedCombo(Value)
    End Function
    Private Function GetOptionNLStatic(ByRef Value As Integer) As Integer Implements cAnalysisResultsSetup.GetOptionNLStatic
        Return ObjInner.GetOptionNLStatic(Value)
    End Function
    ''' <summary>
    ''' Selected defaults to True, so a call that gives only a name asks for selection; the name is
    ''' forwarded without any lookup here.
    ''' </summary>
    Private Function SetCaseSelectedForOutput(ByVal Name As String, Optional ByVal Selected As Boolean = True) As Integer Implements cAnalysisResultsSetup.SetCaseSelectedForOutput
        Return ObjInner.SetCaseSelectedForOutput(Name, Selected)
    End Function
    Private Function SetComboSelectedForOutput(ByVal Name As String, Optional ByVal Selected As Boolean = True) As Integer Implements cAnalysisResultsSetup.SetComboSelectedForOutput
        Return ObjInner.SetComboSelectedForOutput(Name, Selected)
    End Function
    ''' <summary>
    ''' The three coordinates are passed ByVal, so unlike the ByRef trio in GetOptionBaseReactLoc
    ''' the inner call cannot change the caller's variables.
    ''' </summary>
    Private Function SetOptionBaseReactLoc(ByVal GX As Double, ByVal GY As Double, ByVal GZ As Double) As Integer Implements cAnalysisResultsSetup.SetOptionBaseReactLoc
        Return ObjInner.SetOptionBaseReactLoc(GX, GY, GZ)
    End Function
    ''' <summary>
    ''' BuckModeAll defaults to False, so a call with only start and end forwards a plain range; any
    ''' rule relating start to end is left to the inner object.
    ''' </summary>
    Private Function SetOptionBucklingMode(ByVal BuckModeStart As Integer, ByVal BuckModeEnd As Integer, Optional ByVal BuckModeAll As Boolean = False) As Integer Implements cAnalysisResultsSetup.SetOptionBucklingMode
        Return ObjInner.SetOptionBucklingMode(BuckModeStart, BuckModeEnd, BuckModeAll)
    End Function
    Private Function SetOptionDirectHist(ByVal Value As Integer) As Integer Implements cAnalysisResultsSetup.SetOptionDirectHist
        Return ObjInner.SetOptionDirectHist(Value)
    End Function
    Private Function SetOptionModalHist(ByVal Value As Integer) As Integer Implements cAnalysisResultsSetup.SetOptionModalHist
        Return ObjInner.SetOptionModalHist(Value)
    End Function
    Private Function SetOptionModeShape(ByVal ModeShapeStart As Integer, ByVal ModeShapeEnd As Integer, Optional ByVal ModeShapesAll As Boolean = False) As Integer Implements cAnalysisResultsSetup.SetOptionModeShape
        Return ObjInner.SetOptionModeShape(ModeShapeStart, ModeShapeEnd, ModeShapesAll)
    End Function
    Private Function SetOptionMultiStepStatic(ByVal Value As Integer) As Integer Implements cAnalysisResultsSetup.SetOptionMultiStepStatic
        Return ObjInner.SetOptionMultiStepStatic(Value)
    End Function
    Private Function SetOptionMultiValuedCombo(ByVal Value As Integer) As Integer Implements cAnalysisResultsSetup.SetOptionMultiValuedCombo
        Return ObjInner.SetOptionMultiValuedCombo(Value)
    End Function
    Private Function SetOptionNLStatic(ByVal Value As Integer) As Integer Implements cAnalysisResultsSetup.SetOptionNLStatic
        Return ObjInner.SetOptionNLStatic(Value)
    End Function
    Private Function GetOptionPSD(ByRef Value As Integer) As Integer Implements cAnalysisResultsSetup.GetOptionPSD
        Return ObjInner.GetOptionPSD(Value)
    End Function
    ''' <summary>
    ''' The square brackets only escape the identifier Value; it is an ordinary ByRef Integer,
    ''' filled together with SteadyStateOption by one inner call.
    ''' </summary>
    Private Function GetOptionSteadyState(ByRef [Value] As Integer, ByRef SteadyStateOption As Integer) As Integer Implements cAnalysisResultsSetup.GetOptionSteadyState
        Return ObjInner.GetOptionSteadyState([Value], SteadyStateOption)
    End Function
    Private Function GetSectionCutSelectedForOutput(ByVal Name As String, ByRef Selected As Boolean) As Integer Implements cAnalysisResultsSetup.GetSectionCutSelectedForOutput
        Return ObjInner.GetSectionCutSelectedForOutput(Name, Selected)
    End Function
    ''' <summary>
    ''' One Boolean is forwarded for the whole set of section cuts at once, with no per-name
    ''' argument.
    ''' </summary>
    Private Function SelectAllSectionCutsForOutput(ByVal Selected As Boolean) As Integer Implements cAnalysisResultsSetup.SelectAllSectionCutsForOutput
        Return ObjInner.SelectAllSectionCutsForOutput(Selected)
    End Function
    Private Function SetOptionPSD(ByVal Value As Integer) As Integer Implements cAnalysisResultsSetup.SetOptionPSD
        Return ObjInner.SetOptionPSD(Value)
    End Function
    Private Function SetOptionSteadyState(ByVal [Value] As Integer, ByVal SteadyStateOption As Integer) As Integer Implements cAnalysisResultsSetup.SetOptionSteadyState
        Return ObjInner.SetOptionSteadyState([Value], SteadyStateOption)
    End Function
    ''' <summary>
    ''' Unlike the case and combo setters, Selected has no default here, so every call must state
    ''' whether to select or clear.
    ''' </summary>
    Private Function SetSectionCutSelectedForOutput(ByVal Name As String, ByVal Selected As Boolean) As Integer Implements cAnalysisResultsSetup.SetSectionCutSelectedForOutput
        Return ObjInner.SetSectionCutSelectedForOutput(Name, Selected)
    End Function
    ''' <summary>
    ''' Passes the inner object and version to cWrapper unchanged; every method above depends on the
    ''' base exposing that object as ObjInner.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
