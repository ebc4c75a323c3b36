' Declares the COM interface for building the analysis model, running it, deleting results, and
' reading or setting per-case run flags, solver options and active degrees of freedom. Every
' member returns an Integer, and the getters return values through ByRef parameters.
Imports System.Runtime.InteropServices

<Guid("38415d2e-0a0e-4719-a947-835db7a0a261")> _
Public Interface cAnalyze
    <DispId(1)> _
    Function CreateAnalysisModel() As Integer
    ''' <summary>
    ''' All is Optional and defaults to False, so a call with only Name passes False.
    ''' </summary>
    <DispId(2)> _
    Function DeleteResults(ByVal Name As String, Optional ByVal All As Boolean = False) As Integer
    <DispId(3)> _
    Function GetActiveDOF(ByRef DOF() As Boolean) As Integer
    ''' <summary>
    ''' NumberItems is paired with a CaseName array and an Integer Status array.
    ''' </summary>
    <DispId(4)> _
    Function GetCaseStatus(ByRef NumberItems As Integer, ByRef CaseName() As String, ByRef Status() As Integer) As Integer
    <DispId(5)> _
    Function GetRunCaseFlag(ByRef NumberItems As Integer, ByRef CaseName() As String, ByRef Run() As Boolean) As Integer
    <DispId(6)> _
    Function GetSolverOption(ByRef SolverType As Integer, ByRef Force32BitSolver As Boolean, ByRef StiffCase As String) As Integer
    ''' <summary>
    ''' The _1 variant inserts SolverProcessType as the second parameter. Positional calls written
    ''' for GetSolverOption therefore do not carry over. The same holds for SetSolverOption_1.
    ''' </summary>
    <DispId(7)> _
    Function GetSolverOption_1(ByRef SolverType As Integer, ByRef SolverProcessType As Integer, ByRef Force32BitSolver As Boolean, ByRef StiffCase As String) As Integer
    <DispId(8)> _
    Function ModifyUndeformedGeometry(ByVal CaseName As String, ByVal SF As Double, Optional ByVal Stage As Integer = -1, Optional ByVal Original As Boolean = False) As Integer
    <DispId(9)> _
    Function RunAnalysis() As Integer
    ''' <summary>
    ''' DOF is ByRef here as in GetActiveDOF, so the callee receives the caller's array variable
    ''' itself.
    ''' </summary>
    <DispId(10)> _
    Function SetActiveDOF(ByRef DOF() As Boolean) As Integer
    <DispId(11)> _
    Function SetRunCaseFlag(ByVal Name As String, ByVal Run As Boolean, Optional ByVal All As Boolean = False) As Integer
    <DispId(12)> _
    Function SetSolverOption(ByVal SolverType As Integer, ByVal Force32BitSolver As Boolean, Optional ByVal StiffCase As String = "") As Integer
    <DispId(13)> _
    Function SetSolverOption_1(ByVal SolverType As Integer, ByVal SolverProcessType As Integer, ByVal Force32BitSolver As Boolean, Optional ByVal StiffCase As String = "") As Integer
    ''' <summary>
    ''' Original has no ByVal or ByRef keyword, and Visual Basic then passes it ByVal. It defaults
    ''' to False when omitted.
    ''' </summary>
    <DispId(14)> _
    Function ModifyUndeformedGeometryModeShape(ByVal CaseName As String, ByVal Mode As Integer, ByVal MaxDispl As Double, ByVal Direction As Integer, Optional Original As Boolean = False) As Integer
End Interface
