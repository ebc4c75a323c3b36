''' <summary>
''' Forwards analysis control from the cAnalyze interface to ObjInner: building the analysis model,
''' running it, deleting results, reading and setting run flags and active degrees of freedom, and
''' reading and setting solver and design-response options. Each method returns the inner Integer
''' status unchanged. Calls under the API 1_0 comment go straight through, while the later overloads
''' first call CheckVersionMethod with a set of five thresholds and return -99 without touching the
''' inner object when it reports True. No state is kept here, so any required order between calls,
''' such as building the model before running it, is enforced only by the inner object, if at all.
''' </summary>
Friend Class wAnalyze
    Inherits cWrapper(Of cAnalyze)
    Implements cAnalyze
    'API 1_0
    Private Function CreateAnalysisModel() As Integer Implements cAnalyze.CreateAnalysisModel
        Return ObjInner.CreateAnalysisModel()
    End Function
    ''' <summary>
    ''' All defaults to False; Name and All are forwarded together, and nothing here checks that
    ''' Name refers to an existing case.
    ''' </summary>
    Private Function DeleteResults(ByVal Name As String, Optional ByVal All As Boolean = False) As Integer Implements cAnalyze.DeleteResults
        Return ObjInner.DeleteResults(Name, All)
    End Function
    ''' <summary>
    ''' DOF is a ByRef array, so the inner call may replace the caller's array reference as well as
    ''' fill its elements.
    ''' </summary>
    Private Function GetActiveDOF(ByRef DOF() As Boolean) As Integer Implements cAnalyze.GetActiveDOF
        Return ObjInner.GetActiveDOF(DOF)
    End Function
    ''' <summary>
    ''' NumberItems, CaseName and Status are all outputs of one inner call, so the count and both
    ''' arrays are produced together rather than by separate queries.
    ''' </summary>
    Private Function GetCaseStatus(ByRef NumberItems As Integer, ByRef CaseName() As String, ByRef Status() As Integer) As Integer Implements cAnalyze.GetCaseStatus
        Return ObjInner.GetCaseStatus(NumberItems, CaseName, Status)
    End Function
    Private Function GetRunCaseFlag(ByRef NumberItems As Integer, ByRef CaseName() As String, ByRef Run() As Boolean) As Integer Implements cAnalyze.GetRunCaseFlag
        Return ObjInner.GetRunCaseFlag(NumberItems, CaseName, Run)
    End Function
    Private Function GetSolverOption(ByRef SolverType As Integer, ByRef Force32BitSolver As Boolean, ByRef StiffCase As String) As Integer Implements cAnalyze.GetSolverOption
        Return ObjInner.GetSolverOption(SolverType, Force32BitSolver, StiffCase)
    End Function
    ''' <summary>
    ''' The _1 overload inserts SolverProcessType between SolverType and Force32BitSolver and,
    ''' unlike _2 and _3, has no version gate.
    ''' </summary>
    Private Function GetSolverOption_1(ByRef SolverType As Integer, ByRef SolverProcessType As Integer, ByRef Force32BitSolver As Boolean, ByRef StiffCase As String) As Integer Implements cAnalyze.GetSolverOption_1
        Return ObjInner.GetSolverOption_1(SolverType, SolverProcessType, Force32BitSolver, StiffCase)
    End Function
    ''' <summary>
    ''' Stage defaults to -1 and Original to False; the wrapper forwards all four arguments
    ''' explicitly, so the inner object always receives the defaults when the caller omits them.
    ''' </summary>
    Private Function ModifyUndeformedGeometry(ByVal CaseName As String, ByVal SF As Double, Optional ByVal Stage As Integer = -1, Optional ByVal Original As Boolean = False) As Integer Implements cAnalyze.ModifyUndeformedGeometry
        Return ObjInner.ModifyUndeformedGeometry(CaseName, SF, Stage, Original)
    End Function
    Private Function ModifyUndeformedGeometryModeShape(ByVal CaseName As String, ByVal Mode As Integer, ByVal MaxDispl As Double, ByVal Direction As Integer, Optional ByVal Original As Boolean = False) As Integer Implements cAnalyze.ModifyUndeformedGeometryModeShape
        Return ObjInner.ModifyUndeformedGeometryModeShape(CaseName, Mode, MaxDispl, Direction, Original)
    End Function
    Private Function RunAnalysis() As Integer Implements cAnalyze.RunAnalysis
        Return ObjInner.RunAnalysis()
    End Function
    ''' <summary>
    ''' DOF is ByRef even in this setter, so the inner object could also write back into the
    ''' caller's array.
    ''' </summary>
    Private Function SetActiveDOF(ByRef DOF() As Boolean) As Integer Implements cAnalyze.SetActiveDOF
        Return ObjInner.SetActiveDOF(DOF)
    End Function
    ''' <summary>
    ''' With All left at False the call is framed around the single Name; Run and All are passed on
    ''' unchanged either way.
    ''' </summary>
    Private Function SetRunCaseFlag(ByVal Name As String, ByVal Run As Boolean, Optional ByVal All As Boolean = False) As Integer Implements cAnalyze.SetRunCaseFlag
        Return ObjInner.SetRunCaseFlag(Name, Run, All)
    End Function
    ''' <summary>
    ''' When StiffCase is omitted its default is forwarded, so the inner object always receives
    ''' three arguments.
    ''' </summary>
    Private Function SetSolverOption(ByVal SolverType As Integer, ByVal Force32BitSolver As Boolean, Optional ByVal StiffCase As String = "") As Integer Implements cAnalyze.SetSolverOption
        Return ObjInner.SetSolverOption(SolverType, Force32BitSolver, StiffCase)
    End Function
    Private Function SetSolverOption_1(ByVal SolverType As Integer, ByVal SolverProcessType As Integer, ByVal Force32BitSolver As Boolean, Optional ByVal StiffCase As String = "") As Integer Implements cAnalyze.SetSolverOption_1
        Return ObjInner.SetSolverOption_1(SolverType, SolverProcessType, Force32BitSolver, StiffCase)
    End Function
    'API1_3 and API1_5
    Private Function GetSolverOption_2(ByRef SolverType As Integer, ByRef SolverProcessType As Integer,
        ByRef NumberParallelRuns As Integer, ByRef StiffCase As String) As Integer Implements cAnalyze.GetSolverOption_2
        ' If CheckVersionMethod returns True for these thresholds the method returns -99 at once;
        ' ObjInner is not called and the four ByRef outputs keep whatever the caller passed in.
        If Me.CheckVersionMethod(1.003, 1.003, 1.003, 1.005, 0) Then Return -99
        Return ObjInner.GetSolverOption_2(SolverType, SolverProcessType, NumberParallelRuns, StiffCase)
    End Function
    Private Function SetSolverOption_2(ByVal SolverType As Integer, ByVal SolverProcessType As Integer,
        ByVal NumberParallelRuns As Integer, Optional ByVal StiffCase As String = "") As Integer Implements cAnalyze.SetSolverOption_2
        ' Uses the same five thresholds as GetSolverOption_2, so this getter and setter pass
        ' through the same gate before reaching the inner object.
        If Me.CheckVersionMethod(1.003, 1.003, 1.003, 1.005, 0) Then Return -99
        Return ObjInner.SetSolverOption_2(SolverType, SolverProcessType, NumberParallelRuns, StiffCase)
    End Function
    'API1_8
    Private Function GetSolverOption_3(ByRef SolverType As Integer, ByRef SolverProcessType As Integer,
        ByRef NumberParallelRuns As Integer, ByRef ResponseFileSizeMaxMB As Integer, ByRef NumberAnalysisThreads As Integer,
        ByRef StiffCase As String) As Integer Implements cAnalyze.GetSolverOption_3
        ' Adds ResponseFileSizeMaxMB and NumberAnalysisThreads to the _2 outputs; on a -99 return
        ' none of the six ByRef outputs is written by this wrapper.
        If Me.CheckVersionMethod(1.008, 1.008, 1.008, 1.008, 0) Then Return -99
        Return ObjInner.GetSolverOption_3(SolverType, SolverProcessType, NumberParallelRuns, ResponseFileSizeMaxMB, NumberAnalysisThreads, StiffCase)
    End Function
    Private Function SetSolverOption_3(ByVal SolverType As Integer, ByVal SolverProcessType As Integer,
        ByVal NumberParallelRuns As Integer, ByVal ResponseFileSizeMaxMB As Integer, ByVal NumberAnalysisThreads As Integer,
        Optional ByVal StiffCase As String = "") As Integer Implements cAnalyze.SetSolverOption_3
        ' All four version thresholds here are 1.009; a True result from CheckVersionMethod
        ' returns -99 before any argument reaches ObjInner.
        If Me.CheckVersionMethod(1.009, 1.009, 1.009, 1.009, 0) Then Return -99
        Return ObjInner.SetSolverOption_3(SolverType, SolverProcessType, NumberParallelRuns, ResponseFileSizeMaxMB, NumberAnalysisThreads, StiffCase)
    End Function
    Private Function MergeAnalysisResults(ByVal SourceFileName As String) As Integer Implements cAnalyze.MergeAnalysisResults
        ' The thresholds mix 1.008 and 1.009 values; on a -99 return SourceFileName is never
        ' passed on, so no merge is requested.
        If Me.CheckVersionMethod(1.008, 1.008, 1.008, 1.009, 0) Then Return -99
        Return ObjInner.MergeAnalysisResults(SourceFileName)
    End Function
    Private Function GetDesignResponseOption(ByRef NumberDesignThreads As Integer,
        ByRef NumberResponseRecoveryThreads As Integer,
        ByRef UseMemoryMappedFilesForResponseRecovery As Integer,
        ByRef ModelDifferencesOKWhenMergingResults As Boolean) As Integer Implements cAnalyze.GetDesignResponseOption
        ' The second and third thresholds here are 1.016 while the others are 1.009;
        ' GetDesignResponseOption and SetDesignResponseOption share exactly this set.
        If Me.CheckVersionMethod(1.009, 1.016, 1.016, 1.009, 0) Then Return -99
        Return ObjInner.GetDesignResponseOption(NumberDesignThreads, NumberResponseRecoveryThreads, UseMemoryMappedFilesForResponseRecovery, ModelDifferencesOKWhenMergingResults)
    End Function
    Private Function SetDesignResponseOption(ByVal NumberDesignThreads As Integer,
        ByVal NumberResponseRecoveryThreads As Integer,
        ByVal UseMemoryMappedFilesForResponseRecovery As Integer,
        ByVal ModelDifferencesOKWhenMergingResults As Boolean) As Integer Implements cAnalyze.SetDesignResponseOption
        ' The four design-response values are forwarded in declared order, with the Boolean last,
        ' after the same gate as the getter.
        If Me.CheckVersionMethod(1.009, 1.016, 1.016, 1.009, 0) Then Return -99
        Return ObjInner.SetDesignResponseOption(NumberDesignThreads, NumberResponseRecoveryThreads, UseMemoryMappedFilesForResponseRecovery, ModelDifferencesOKWhenMergingResults)
    End Function

    ''' <summary>
    ''' Passes the inner object and version to cWrapper unchanged; CheckVersionMethod and ObjInner
    ''' used above come from that base.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
