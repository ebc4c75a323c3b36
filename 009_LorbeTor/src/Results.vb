''' <summary>
''' Exposes output settings, frame force data and analysis control through three wrapper classes.
''' Each class implements an interface by handing every call to the object held as ObjInner, with
''' the same arguments in the same order. The inner call's integer comes back unchanged, so any
''' status meaning is decided by the inner object. ByRef parameters are passed on ByRef, so whatever
''' the inner call writes reaches the caller's variables. The implementing methods are Private, so
''' callers reach them only through the interface type.
''' </summary>
Friend Class wAnalysisResultsSetup
    Inherits cWrapper(Of cAnalysisResultsSetup)
    Implements cAnalysisResultsSetup
    ''' <summary>
    ''' Takes no input and forwards straight to the inner object. What gets cleared is decided
    ''' there, and its return code comes back unchanged.
    ''' </summary>
    Private Function cAnalysisResultsSetup_DeselectAllCasesAndCombosForOutput() As Integer Implements cAnalysisResultsSetup.DeselectAllCasesAndCombosForOutput
        Return Me.ObjInner.DeselectAllCasesAndCombosForOutput()
    End Function
    ''' <summary>
    ''' Selected is ByRef, so the caller passes a variable and reads the inner object's answer from
    ''' it after the call. For example, a False passed in is still False afterwards only if the
    ''' inner call leaves it untouched.
    ''' </summary>
    Private Function cAnalysisResultsSetup_GetCaseSelectedForOutput(ByVal Name As String, ByRef Selected As Boolean) As Integer Implements cAnalysisResultsSetup.GetCaseSelectedForOutput
        Return Me.ObjInner.GetCaseSelectedForOutput(Name, Selected)
    End Function
    Private Function cAnalysisResultsSetup_GetComboSelectedForOutput(ByVal Name As String, ByRef Selected As Boolean) As Integer Implements cAnalysisResultsSetup.GetComboSelectedForOutput
        Return Me.ObjInner.GetComboSelectedForOutput(Name, Selected)
    End Function
    ''' <summary>
    ''' All three coordinates are output parameters filled in by the inner call, and none of them is
    ''' read here.
    ''' </summary>
    Private Function cAnalysisResultsSetup_GetOptionBaseReactLoc(ByRef GX As Double, ByRef GY As Double, ByRef GZ As Double) As Integer Implements cAnalysisResultsSetup.GetOptionBaseReactLoc
        Return Me.ObjInner.GetOptionBaseReactLoc(GX, GY, GZ)
    End Function
    ''' <summary>
    ''' A start, an end and an all-flag arrive together from one inner call, so they belong together
    ''' as one setting.
    ''' </summary>
    Private Function cAnalysisResultsSetup_GetOptionBucklingMode(ByRef BuckModeStart As Integer, ByRef BuckModeEnd As Integer, ByRef BuckModeAll As Boolean) As Integer Implements cAnalysisResultsSetup.GetOptionBucklingMode
        Return Me.ObjInner.GetOptionBucklingMode(BuckModeStart, BuckModeEnd, BuckModeAll)
    End Function
    Private Function cAnalysisResultsSetup_GetOptionDirectHist(ByRef Value As Integer) As Integer Implements cAnalysisResultsSetup.GetOptionDirectHist
        Return Me.ObjInner.GetOptionDirectHist(Value)
    End Function
    Private Function cAnalysisResultsSetup_GetOptionModalHist(ByRef Value As Integer) As Integer Implements cAnalysisResultsSetup.GetOptionModalHist
        Return Me.ObjInner.GetOptionModalHist(Value)
    End Function
    Private Function cAnalysisResultsSetup_GetOptionModeShape(ByRef ModeShapeStart As Integer, ByRef ModeShapeEnd As Integer, ByRef ModeShapesAll As Boolean) As Integer Implements cAnalysisResultsSetup.GetOptionModeShape
        Return Me.ObjInner.GetOptionModeShape(ModeShapeStart, ModeShapeEnd, ModeShapesAll)
    End Function
    Private Function cAnalysisResultsSetup_GetOptionMultiStepStatic(ByRef Value As Integer) As Integer Implements cAnalysisResultsSetup.GetOptionMultiStepStatic
        Return Me.ObjInner.GetOptionMultiStepStatic(Value)
    End Function
    Private Function cAnalysisResultsSetup_GetOptionMultiValuedCombo(ByRef Value As Integer) As Integer Implements cAnalysisResultsSetup.GetOptionMultiValuedCombo
        Return Me.ObjInner.GetOptionMultiValuedCombo(Value)
    End Function
    Private Function cAnalysisResultsSetup_GetOptionNLStatic(ByRef Value As Integer) As Integer Implements cAnalysisResultsSetup.GetOptionNLStatic
        Return Me.ObjInner.GetOptionNLStatic(Value)
    End Function
    ''' <summary>
    ''' Selected is optional in this signature and is always forwarded explicitly, so the inner
    ''' object never falls back on a default of its own for it.
    ''' </summary>
    Private Function cAnalysisResultsSetup_SetCaseSelectedForOutput(ByVal Name As String, Optional ByVal Selected As Boolean = True) As Integer Implements cAnalysisResultsSetup.SetCaseSelectedForOutput
        Return Me.ObjInner.SetCaseSelectedForOutput(Name, Selected)
    End Function
    Private Function cAnalysisResultsSetup_SetComboSelectedForOutput(ByVal Name As String, Optional ByVal Selected As Boolean = True) As Integer Implements cAnalysisResultsSetup.SetComboSelectedForOutput
        Return Me.ObjInner.SetComboSelectedForOutput(Name, Selected)
    End Function
    Private Function cAnalysisResultsSetup_SetOptionBaseReactLoc(ByVal GX As Double, ByVal GY As Double, ByVal GZ As Double) As Integer Implements cAnalysisResultsSetup.SetOptionBaseReactLoc
        Return Me.ObjInner.SetOptionBaseReactLoc(GX, GY, GZ)
    End Function
    ''' <summary>
    ''' BuckModeAll is forwarded as given alongside the start and end values. Nothing here checks
    ''' the range, so a start greater than its end reaches the inner object unchanged.
    ''' </summary>
    Private Function cAnalysisResultsSetup_SetOptionBucklingMode(ByVal BuckModeStart As Integer, ByVal BuckModeEnd As Integer, Optional ByVal BuckModeAll As Boolean = False) As Integer Implements cAnalysisResultsSetup.SetOptionBucklingMode
        Return Me.ObjInner.SetOptionBucklingMode(BuckModeStart, BuckModeEnd, BuckModeAll)
    End Function
    Private Function cAnalysisResultsSetup_SetOptionDirectHist(ByVal Value As Integer) As Integer Implements cAnalysisResultsSetup.SetOptionDirectHist
        Return Me.ObjInner.SetOptionDirectHist(Value)
    End Function
    Private Function cAnalysisResultsSetup_SetOptionModalHist(ByVal Value As Integer) As Integer Implements cAnalysisResultsSetup.SetOptionModalHist
        Return Me.ObjInner.SetOptionModalHist(Value)
    End Function
    Private Function cAnalysisResultsSetup_SetOptionModeShape(ByVal ModeShapeStart As Integer, ByVal ModeShapeEnd As Integer, Optional ByVal ModeShapesAll As Boolean = False) As Integer Implements cAnalysisResultsSetup.SetOptionModeShape
        Return Me.ObjInner.SetOptionModeShape(ModeShapeStart, ModeShapeEnd, ModeShapesAll)
    End Function
    Private Function cAnalysisResultsSetup_SetOptionMultiStepStatic(ByVal Value As Integer) As Integer Implements cAnalysisResultsSetup.SetOptionMultiStepStatic
        Return Me.ObjInner.SetOptionMultiStepStatic(Value)
    End Function
    Private Function cAnalysisResultsSetup_SetOptionMultiValuedCombo(ByVal Value As Integer) As Integer Implements cAnalysisResultsSetup.SetOptionMultiValuedCombo
        Return Me.ObjInner.SetOptionMultiValuedCombo(Value)
    End Function
    Private Function cAnalysisResultsSetup_SetOptionNLStatic(ByVal Value As Integer) As Integer Implements cAnalysisResultsSetup.SetOptionNLStatic
        Return Me.ObjInner.SetOptionNLStatic(Value)
    End Function
    Private Function cAnalysisResultsSetup_GetOptionPSD(ByRef Value As Integer) As Integer Implements cAnalysisResultsSetup.GetOptionPSD
        Return Me.ObjInner.GetOptionPSD(Value)
    End Function
    ''' <summary>
    ''' Unlike the single-value option getters, this one returns two values, Value and
    ''' SteadyStateOption, both written by the inner call.
    ''' </summary>
    Private Function cAnalysisResultsSetup_GetOptionSteadyState(ByRef Value As Integer, ByRef SteadyStateOption As Integer) As Integer Implements cAnalysisResultsSetup.GetOptionSteadyState
        Return Me.ObjInner.GetOptionSteadyState(Value, SteadyStateOption)
    End Function
    Private Function cAnalysisResultsSetup_GetSectionCutSelectedForOutput(ByVal Name As String, ByRef Selected As Boolean) As Integer Implements cAnalysisResultsSetup.GetSectionCutSelectedForOutput
        Return Me.ObjInner.GetSectionCutSelectedForOutput(Name, Selected)
    End Function
    ''' <summary>
    ''' Takes only a Boolean and no name, and forwards it in one inner call.
    ''' </summary>
    Private Function cAnalysisResultsSetup_SelectAllSectionCutsForOutput(ByVal Selected As Boolean) As Integer Implements cAnalysisResultsSetup.SelectAllSectionCutsForOutput
        Return Me.ObjInner.SelectAllSectionCutsForOutput(Selected)
    End Function
    Private Function cAnalysisResultsSetup_SetOptionPSD(ByVal Value As Integer) As Integer Implements cAnalysisResultsSetup.SetOptionPSD
        Return Me.ObjInner.SetOptionPSD(Value)
    End Function
    ''' <summary>
    ''' Both arguments are forwarded in order, matching the pair that GetOptionSteadyState returns.
    ''' </summary>
    Private Function cAnalysisResultsSetup_SetOptionSteadyState(ByVal Value As Integer, ByVal SteadyStateOption As Integer) As Integer Implements cAnalysisResultsSetup.SetOptionSteadyState
        Return Me.ObjInner.SetOptionSteadyState(Value, SteadyStateOption)
    End Function
    Private Function cAnalysisResultsSetup_SetSectionCutSelectedForOutput(ByVal Name As String, ByVal Selected As Boolean) As Integer Implements cAnalysisResultsSetup.SetSectionCutSelectedForOutput
        Return Me.ObjInner.SetSectionCutSelectedForOutput(Name, Selected)
    End Function
    ''' <summary>
    ''' Wraps an object that already exists, and the base constructor receives it as is.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub
    ''' <summary>
    ''' Builds the wrapper from a channel name only. No inner object is passed on this route, so the
    ''' base class is given the name instead.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub
End Class

''' <summary>
''' Forwards frame force and station calls. Several parameters that look like plain inputs are
''' declared ByRef, such as Name in DeleteFrameForces, GetFrameStations, PresetFrameCases and
''' SetFrameStations, so the inner call can change the caller's variable.
''' </summary>
Friend Class wExternalAnalysisResults
    Inherits cWrapper(Of cExternalAnalysisResults)
    Implements cExternalAnalysisResults
    Private Function cExternalAnalysisResults_DeleteAllFrameForces() As Integer Implements cExternalAnalysisResults.DeleteAllFrameForces
        Return Me.ObjInner.DeleteAllFrameForces()
    End Function
    ''' <summary>
    ''' Name is ByRef here although only a name is needed. A caller passing a string variable may
    ''' therefore find it changed if the inner object writes to it.
    ''' </summary>
    Private Function cExternalAnalysisResults_DeleteFrameForces(ByRef Name As String) As Integer Implements cExternalAnalysisResults.DeleteFrameForces
        Return Me.ObjInner.DeleteFrameForces(Name)
    End Function
    ''' <summary>
    ''' The six force arrays are ByRef outputs, so the inner call may replace each array outright.
    ''' The caller then sees those new arrays, and NumberStations, exactly as written there.
    ''' </summary>
    Private Function cExternalAnalysisResults_GetFrameForce(ByVal Name As String, ByVal LoadCase As String, ByVal StepNum As Integer, ByRef NumberStations As Integer, ByRef P As Double(), ByRef V2 As Double(), ByRef V3 As Double(), ByRef T As Double(), ByRef M2 As Double(), ByRef M3 As Double()) As Integer Implements cExternalAnalysisResults.GetFrameForce
        Return Me.ObjInner.GetFrameForce(Name, LoadCase, StepNum, NumberStations, P, V2, V3, T, M2, M3)
    End Function
    ''' <summary>
    ''' ObjSta comes back as a ByRef array alongside NumberStations, and both hold whatever the
    ''' inner object writes.
    ''' </summary>
    Private Function cExternalAnalysisResults_GetFrameStations(ByRef Name As String, ByRef NumberStations As Integer, ByRef ObjSta As Double()) As Integer Implements cExternalAnalysisResults.GetFrameStations
        Return Me.ObjInner.GetFrameStations(Name, NumberStations, ObjSta)
    End Function
    ''' <summary>
    ''' Count and the LoadCase array are forwarded separately, and nothing here checks that Count
    ''' matches the array length.
    ''' </summary>
    Private Function cExternalAnalysisResults_PresetFrameCases(ByRef Name As String, ByVal Count As Integer, ByRef LoadCase As String()) As Integer Implements cExternalAnalysisResults.PresetFrameCases
        Return Me.ObjInner.PresetFrameCases(Name, Count, LoadCase)
    End Function
    ''' <summary>
    ''' Unlike GetFrameForce, this takes no station count of its own. The arrays are forwarded ByRef
    ''' as given.
    ''' </summary>
    Private Function cExternalAnalysisResults_SetFrameForce(ByVal Name As String, ByVal LoadCase As String, ByVal StepNum As Integer, ByRef P As Double(), ByRef V2 As Double(), ByRef V3 As Double(), ByRef T As Double(), ByRef M2 As Double(), ByRef M3 As Double()) As Integer Implements cExternalAnalysisResults.SetFrameForce
        Return Me.ObjInner.SetFrameForce(Name, LoadCase, StepNum, P, V2, V3, T, M2, M3)
    End Function
    Private Function cExternalAnalysisResults_SetFrameStations(ByRef Name As String, ByRef ObjSta As Double()) As Integer Implements cExternalAnalysisResults.SetFrameStations
        Return Me.ObjInner.SetFrameStations(Name, ObjSta)
    End Function
    ''' <summary>
    ''' Forwards the frame and case lists with their counts and the FirstStep and LastStep arrays.
    ''' The counts are never compared with the array lengths here, so keeping them consistent rests
    ''' with the caller and the inner object.
    ''' </summary>
    Private Function cExternalAnalysisResults_SetFrameForceMultiple(ByVal NumberFrameNames As Integer, ByVal FrameName As String(), ByVal NumberLoadCases As Integer, ByVal LoadCase As String(), ByVal FirstStep As Integer(), ByVal LastStep As Integer(), ByRef P As Double(), ByRef V2 As Double(), ByRef V3 As Double(), ByRef T As Double(), ByRef M2 As Double(), ByRef M3 As Double()) As Integer Implements cExternalAnalysisResults.SetFrameForceMultiple
        Return Me.ObjInner.SetFrameForceMultiple(NumberFrameNames, FrameName, NumberLoadCases, LoadCase, FirstStep, LastStep, P, V2, V3, T, M2, M3)
    End Function
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub
End Class

''' <summary>
''' Forwards analysis control calls: model creation, running, case flags, solver options and
''' geometry changes. Two getter and setter pairs for the solver exist. The _1 forms add
''' SolverProcessType, and each form goes to the inner method of the same name.
''' </summary>
Friend Class wAnalyze
    Inherits cWrapper(Of cAnalyze)
    Implements cAnalyze
    Private Function cAnalyze_CreateAnalysisModel() As Integer Implements cAnalyze.CreateAnalysisModel
        Return Me.ObjInner.CreateAnalysisModel()
    End Function
    ''' <summary>
    ''' Name and All are both forwarded, with All defaulting to False in this signature. The inner
    ''' object decides how the two combine.
    ''' </summary>
    Private Function cAnalyze_DeleteResults(ByVal Name As String, Optional ByVal All As Boolean = False) As Integer Implements cAnalyze.DeleteResults
        Return Me.ObjInner.DeleteResults(Name, All)
    End Function
    ''' <summary>
    ''' DOF is a ByRef Boolean array that the inner call fills and may replace.
    ''' </summary>
    Private Function cAnalyze_GetActiveDOF(ByRef DOF As Boolean()) As Integer Implements cAnalyze.GetActiveDOF
        Return Me.ObjInner.GetActiveDOF(DOF)
    End Function
    ''' <summary>
    ''' NumberItems, CaseName and Status all come back from a single inner call.
    ''' </summary>
    Private Function cAnalyze_GetCaseStatus(ByRef NumberItems As Integer, ByRef CaseName As String(), ByRef Status As Integer()) As Integer Implements cAnalyze.GetCaseStatus
        Return Me.ObjInner.GetCaseStatus(NumberItems, CaseName, Status)
    End Function
    Private Function cAnalyze_GetRunCaseFlag(ByRef NumberItems As Integer, ByRef CaseName As String(), ByRef Run As Boolean()) As Integer Implements cAnalyze.GetRunCaseFlag
        Return Me.ObjInner.GetRunCaseFlag(NumberItems, CaseName, Run)
    End Function
    Private Function cAnalyze_GetSolverOption(ByRef SolverType As Integer, ByRef Force32BitSolver As Boolean, ByRef StiffCase As String) As Integer Implements cAnalyze.GetSolverOption
        Return Me.ObjInner.GetSolverOption(SolverType, Force32BitSolver, StiffCase)
    End Function
    ''' <summary>
    ''' Extends GetSolverOption with SolverProcessType, and the other three outputs keep their
    ''' relative order.
    ''' </summary>
    Private Function cAnalyze_GetSolverOption_1(ByRef SolverType As Integer, ByRef SolverProcessType As Integer, ByRef Force32BitSolver As Boolean, ByRef StiffCase As String) As Integer Implements cAnalyze.GetSolverOption_1
        Return Me.ObjInner.GetSolverOption_1(SolverType, SolverProcessType, Force32BitSolver, StiffCase)
    End Function
    ''' <summary>
    ''' Stage and Original are optional in this signature, with defaults -1 and False. Both are
    ''' always passed on explicitly.
    ''' </summary>
    Private Function cAnalyze_ModifyUndeformedGeometry(ByVal CaseName As String, ByVal SF As Double, Optional ByVal Stage As Integer = -1, Optional ByVal Original As Boolean = False) As Integer Implements cAnalyze.ModifyUndeformedGeometry
        Return Me.ObjInner.ModifyUndeformedGeometry(CaseName, SF, Stage, Original)
    End Function
    Private Function cAnalyze_ModifyUndeformedGeometryModeShape(ByVal CaseName As String, ByVal Mode As Integer, ByVal MaxDispl As Double, ByVal Direction As Integer, Optional ByVal Original As Boolean = False) As Integer Implements cAnalyze.ModifyUndeformedGeometryModeShape
        Return Me.ObjInner.ModifyUndeformedGeometryModeShape(CaseName, Mode, MaxDispl, Direction, Original)
    End Function
    ''' <summary>
    ''' Takes no arguments. The run happens in the inner object, and only its return code comes
    ''' back.
    ''' </summary>
    Private Function cAnalyze_RunAnalysis() As Integer Implements cAnalyze.RunAnalysis
        Return Me.ObjInner.RunAnalysis()
    End Function
    ''' <summary>
    ''' DOF stays ByRef even in the setter, so the inner call can replace the caller's array
    ''' reference.
    ''' </summary>
    Private Function cAnalyze_SetActiveDOF(ByRef DOF As Boolean()) As Integer Implements cAnalyze.SetActiveDOF
        Return Me.ObjInner.SetActiveDOF(DOF)
    End Function
    ''' <summary>
    ''' The optional All flag is forwarded together with Name and Run.
    ''' </summary>
    Private Function cAnalyze_SetRunCaseFlag(ByVal Name As String, ByVal Run As Boolean, Optional ByVal All As Boolean = False) As Integer Implements cAnalyze.SetRunCaseFlag
        Return Me.ObjInner.SetRunCaseFlag(Name, Run, All)
    End Function
    ''' <summary>
    ''' StiffCase is optional in this signature and is forwarded as received.
    ''' </summary>
    Private Function cAnalyze_SetSolverOption(ByVal SolverType As Integer, ByVal Force32BitSolver As Boolean, Optional ByVal StiffCase As String = "") As Integer Implements cAnalyze.SetSolverOption
        Return Me.ObjInner.SetSolverOption(SolverType, Force32BitSolver, StiffCase)
    End Function
    Private Function cAnalyze_SetSolverOption_1(ByVal SolverType As Integer, ByVal SolverProcessType As Integer, ByVal Force32BitSolver As Boolean, Optional ByVal StiffCase As String = "") As Integer Implements cAnalyze.SetSolverOption_1
        Return Me.ObjInner.SetSolverOption_1(SolverType, SolverProcessType, Force32BitSolver, StiffCase)
    End Function
    ''' <summary>
    ''' Offers the same two construction routes as the other wrappers, an existing object or a
    ''' channel name, each passed straight to the base constructor.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
