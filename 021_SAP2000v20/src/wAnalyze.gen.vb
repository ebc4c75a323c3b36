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

		Private Function CreateAnalysisModel() As Integer Implements cAnalyze.CreateAnalysisModel
			Return ObjInner.CreateAnalysisModel()
		End Function
		''' <summary>
		''' All defaults to False in this declaration. Name and All are passed on as given.
		''' </summary>
		Private Function DeleteResults(Name As String, Optional All As Boolean = False) As Integer Implements cAnalyze.DeleteResults
			Return ObjInner.DeleteResults(Name, All)
		End Function
		Private Function GetActiveDOF(ByRef DOF() As Boolean) As Integer Implements cAnalyze.GetActiveDOF
			Return ObjInner.GetActiveDOF(DOF)
		End Function
		Private Function GetCaseStatus(ByRef NumberItems As Integer, ByRef CaseName() As String, ByRef Status() As Integer) As Integer Implements cAnalyze.GetCaseStatus
			Return ObjInner.GetCaseStatus(NumberItems, CaseName, Status)
		End Function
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
		Private Function SetRunCaseFlag(Name As String, Run As Boolean, Optional All As Boolean = False) As Integer Implements cAnalyze.SetRunCaseFlag
			Return ObjInner.SetRunCaseFlag(Name, Run, All)
		End Function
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

		Public Sub New(objInner As Object)
			MyBase.New(objInner)
		End Sub

		Public Sub New(channelName As String)
			MyBase.New(channelName)
		End Sub

	#End Region

End Class
