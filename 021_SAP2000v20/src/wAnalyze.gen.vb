Option Explicit On
Option Strict On

''' <summary>
''' Proxy for cAnalyze. Each call is forwarded to ObjInner, and its Integer result is returned
''' unchanged.
''' </summary>
Friend Class wAnalyze
	Inherits cWrapper(Of cAnalyze)
	Implements cAnalyze

	#Region "Methods"

		''' <summary>
		''' Every cAnalyze member is forwarded to the method of the same name on ObjInner, which the
		''' base cWrapper supplies, and the inner Integer result is returned unchanged. The class
		''' keeps no state of its own. ByRef outputs reach the caller because each ByRef parameter
		''' is passed straight through to the inner call. The implementations are Private, so
		''' callers reach them only through the cAnalyze interface. The two constructors hand either
		''' an object or a channel name to the base class.
		''' </summary>
		Private Function CreateAnalysisModel() As Integer Implements cAnalyze.CreateAnalysisModel
			Return ObjInner.CreateAnalysisModel()
		End Function
		''' <summary>
		''' All defaults to False in this declaration. Name and All are passed on as given.
		''' </summary>
		Private Function DeleteResults(Name As String, Optional All As Boolean = False) As Integer Implements cAnalyze.DeleteResults
			Return ObjInner.DeleteResults(Name, All)
		End Function
		''' <summary>
		''' DOF is ByRef, so whatever array the inner call writes or assigns comes back to the
		''' caller.
		''' </summary>
		Private Function GetActiveDOF(ByRef DOF() As Boolean) As Integer Implements cAnalyze.GetActiveDOF
			Return ObjInner.GetActiveDOF(DOF)
		End Function
		''' <summary>
		''' NumberItems, CaseName and Status are all ByRef, so the count and arrays the inner call
		''' writes reach the caller; this proxy does not check that their lengths agree.
		''' </summary>
		Private Function GetCaseStatus(ByRef NumberItems As Integer, ByRef CaseName() As String, ByRef Status() As Integer) As Integer Implements cAnalyze.GetCaseStatus
			Return ObjInner.GetCaseStatus(NumberItems, CaseName, Status)
		End Function
		''' <summary>
		''' This follows the same ByRef pattern as GetCaseStatus, with a Boolean Run array in place
		''' of the Integer Status array.
		''' </summary>
		Private Function GetRunCaseFlag(ByRef NumberItems As Integer, ByRef CaseName() As String, ByRef Run() As Boolean) As Integer Implements cAnalyze.GetRunCaseFlag
			Return ObjInner.GetRunCaseFlag(NumberItems, CaseName, Run)
		End Function
		''' <summary>
		''' GetSolverOption and GetSolverOption_1 are separate inner calls, and only the _1 form
		''' also returns SolverProcessType.
		''' </summary>
		Private Function GetSolverOption(ByRef SolverType As Integer, ByRef Force32BitSolver As Boolean, ByRef StiffCase As String) As Integer Implements cAnalyze.GetSolverOption
			Return ObjInner.GetSolverOption(SolverType, Force32BitSolver, StiffCase)
		End Function
		Private Function GetSolverOption_1(ByRef SolverType As Integer, ByRef SolverProcessType As Integer, ByRef Force32BitSolver As Boolean, ByRef StiffCase As String) As Integer Implements cAnalyze.GetSolverOption_1
			Return ObjInner.GetSolverOption_1(SolverType, SolverProcessType, Force32BitSolver, StiffCase)
		End Function
		''' <summary>
		''' Stage defaults to -1 and Original to False here, and both reach the inner call
		''' unchanged.
		''' </summary>
		Private Function ModifyUndeformedGeometry(CaseName As String, SF As Double, Optional Stage As Integer = -1, Optional Original As Boolean = False) As Integer Implements cAnalyze.ModifyUndeformedGeometry
			Return ObjInner.ModifyUndeformedGeometry(CaseName, SF, Stage, Original)
		End Function
		''' <summary>
		''' Original defaults to False here, and Mode, MaxDispl and Direction are forwarded with no
		''' range checks in this proxy.
		''' </summary>
		Private Function ModifyUndeformedGeometryModeShape(CaseName As String, Mode As Integer, MaxDispl As Double, Direction As Integer, Optional Original As Boolean = False) As Integer Implements cAnalyze.ModifyUndeformedGeometryModeShape
			Return ObjInner.ModifyUndeformedGeometryModeShape(CaseName, Mode, MaxDispl, Direction, Original)
		End Function
		''' <summary>
		''' From this proxy's side the call is synchronous: it returns only when the inner
		''' RunAnalysis returns.
		''' </summary>
		Private Function RunAnalysis() As Integer Implements cAnalyze.RunAnalysis
			Return ObjInner.RunAnalysis()
		End Function
		''' <summary>
		''' DOF is ByRef, so the inner call can replace the caller's array.
		''' </summary>
		Private Function SetActiveDOF(ByRef DOF() As Boolean) As Integer Implements cAnalyze.SetActiveDOF
			Return ObjInner.SetActiveDOF(DOF)
		End Function
		''' <summary>
		''' All defaults to False, and Name is forwarded even when All is True, so any choice
		''' between one case and all cases is made by the inner call.
		''' </summary>
		Private Function SetRunCaseFlag(Name As String, Run As Boolean, Optional All As Boolean = False) As Integer Implements cAnalyze.SetRunCaseFlag
			Return ObjInner.SetRunCaseFlag(Name, Run, All)
		End Function
		''' <summary>
		''' When StiffCase is omitted, the inner call receives the default declared here.
		''' </summary>
		Private Function SetSolverOption(SolverType As Integer, Force32BitSolver As Boolean, Optional StiffCase As String = "") As Integer Implements cAnalyze.SetSolverOption
			Return ObjInner.SetSolverOption(SolverType, Force32BitSolver, StiffCase)
		End Function
		''' <summary>
		''' Only this _1 setter can set SolverProcessType; the setter above has no such
		''' parameter.
		''' </summary>
		Private Function SetSolverOption_1(SolverType As Integer, SolverProcessType As Integer, Force32BitSolver As Boolean, Optional StiffCase As String = "") As Integer Implements cAnalyze.SetSolverOption_1
			Return ObjInner.SetSolverOption_1(SolverType, SolverProcessType, Force32BitSolver, StiffCase)
		End Function


	#End Region


	#Region "Constructors"

		''' <summary>
		''' objInner is typed Object and is handed to the base constructor as given, with no type
		''' check in this class.
		''' </summary>
		Public Sub New(objInner As Object)
			MyBase.New(objInner)
		End Sub

		''' <summary>
		''' The channel name goes to the base constructor unchanged; this class does nothing else
		''' with it.
		''' </summary>
		Public Sub New(channelName As String)
			MyBase.New(channelName)
		End Sub

	#End Region


    ' Pass-through of the members the newer edition adds (as the bridge API's wrapper).
    Private Function cAnalyze_GetDesignResponseOption(ByRef NumberDesignThreads As Integer, ByRef NumberResponseRecoveryThreads As Integer, ByRef UseMemoryMappedFilesForResponseRecovery As Integer, ByRef ModelDifferencesOKWhenMergingResults As Boolean) As Integer Implements cAnalyze.GetDesignResponseOption
        ' The cAnalyze_ prefix is only the method's own name. The Implements clause binds it to
        ' the interface member, so renaming the method does not break that binding.
        Return ObjInner.GetDesignResponseOption(NumberDesignThreads, NumberResponseRecoveryThreads, UseMemoryMappedFilesForResponseRecovery, ModelDifferencesOKWhenMergingResults)
    End Function
    ''' <summary>
    ''' All four parameters are ByVal here, unlike the ByRef getter above, so the inner call cannot
    ''' change the caller's variables.
    ''' </summary>
    Private Function cAnalyze_SetDesignResponseOption(ByVal NumberDesignThreads As Integer, ByVal NumberResponseRecoveryThreads As Integer, ByVal UseMemoryMappedFilesForResponseRecovery As Integer, ByVal ModelDifferencesOKWhenMergingResults As Boolean) As Integer Implements cAnalyze.SetDesignResponseOption
        Return ObjInner.SetDesignResponseOption(NumberDesignThreads, NumberResponseRecoveryThreads, UseMemoryMappedFilesForResponseRecovery, ModelDifferencesOKWhenMergingResults)
    End Function
    ''' <summary>
    ''' In the _2 form, NumberParallelRuns takes the place that Force32BitSolver holds in the _1
    ''' form, so callers of the two forms read different outputs.
    ''' </summary>
    Private Function cAnalyze_GetSolverOption_2(ByRef SolverType As Integer, ByRef SolverProcessType As Integer, ByRef NumberParallelRuns As Integer, ByRef StiffCase As String) As Integer Implements cAnalyze.GetSolverOption_2
        Return ObjInner.GetSolverOption_2(SolverType, SolverProcessType, NumberParallelRuns, StiffCase)
    End Function
    Private Function cAnalyze_SetSolverOption_2(ByVal SolverType As Integer, ByVal SolverProcessType As Integer, ByVal NumberParallelRuns As Integer, Optional ByVal StiffCase As String = "") As Integer Implements cAnalyze.SetSolverOption_2
        Return ObjInner.SetSolverOption_2(SolverType, SolverProcessType, NumberParallelRuns, StiffCase)
    End Function
    ''' <summary>
    ''' ResponseFileSizeMaxMB and NumberAnalysisThreads sit between NumberParallelRuns and
    ''' StiffCase. Arguments are matched by position, so this order must stay in step with the inner
    ''' signature.
    ''' </summary>
    Private Function cAnalyze_GetSolverOption_3(ByRef SolverType As Integer, ByRef SolverProcessType As Integer, ByRef NumberParallelRuns As Integer, ByRef ResponseFileSizeMaxMB As Integer, ByRef NumberAnalysisThreads As Integer, ByRef StiffCase As String) As Integer Implements cAnalyze.GetSolverOption_3
        Return ObjInner.GetSolverOption_3(SolverType, SolverProcessType, NumberParallelRuns, ResponseFileSizeMaxMB, NumberAnalysisThreads, StiffCase)
    End Function
    ''' <summary>
    ''' The parameter order matches the _3 getter, so a value read there can be passed back here in
    ''' the same positions.
    ''' </summary>
    Private Function cAnalyze_SetSolverOption_3(ByVal SolverType As Integer, ByVal SolverProcessType As Integer, ByVal NumberParallelRuns As Integer, ByVal ResponseFileSizeMaxMB As Integer, ByVal NumberAnalysisThreads As Integer, Optional ByVal StiffCase As String = "") As Integer Implements cAnalyze.SetSolverOption_3
        Return ObjInner.SetSolverOption_3(SolverType, SolverProcessType, NumberParallelRuns, ResponseFileSizeMaxMB, NumberAnalysisThreads, StiffCase)
    End Function
    ''' <summary>
    ''' SourceFileName is forwarded as given; this proxy does not check whether the file exists.
    ''' </summary>
    Private Function cAnalyze_MergeAnalysisResults(ByVal SourceFileName As String) As Integer Implements cAnalyze.MergeAnalysisResults
        Return ObjInner.MergeAnalysisResults(SourceFileName)
    End Function
End Class
