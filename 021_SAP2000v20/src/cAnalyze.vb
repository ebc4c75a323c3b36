' Declares the interface for creating and running the analysis model and for reading and writing
' its run settings: per-case run flags and status, active degrees of freedom, solver and design
' response options, geometry changes and merging results from a file. Solver options come in
' successive Get and Set pairs, unsuffixed then _1, _2 and _3, each with a different parameter
' list. All of them remain declared, with StiffCase as the final parameter in every one.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

<Guid("c0ca1017-c999-48d7-997f-67d50a145045")> _
Public Interface cAnalyze

    <DispId(1)> _
    Function CreateAnalysisModel( _
    ) As Integer

    <DispId(2)> _
    Function DeleteResults( _
        ByVal Name As String, _
        Optional ByVal All As Boolean = False _
    ) As Integer

    <DispId(3)> _
    Function GetActiveDOF( _
        ByRef DOF() As Boolean _
    ) As Integer

    <DispId(4)> _
    Function GetCaseStatus( _
        ByRef NumberItems As Integer, _
        ByRef CaseName() As String, _
        ByRef Status() As Integer _
    ) As Integer

    <DispId(5)> _
    Function GetRunCaseFlag( _
        ByRef NumberItems As Integer, _
        ByRef CaseName() As String, _
        ByRef Run() As Boolean _
    ) As Integer

    <DispId(6)> _
    Function GetSolverOption( _
        ByRef SolverType As Integer, _
        ByRef Force32BitSolver As Boolean, _
        ByRef StiffCase As String _
    ) As Integer

    ''' <summary>
    ''' Inserts SolverProcessType as the second parameter, so calls written for GetSolverOption must
    ''' add the new argument in second place, not at the end.
    ''' </summary>
    <DispId(7)> _
    Function GetSolverOption_1( _
        ByRef SolverType As Integer, _
        ByRef SolverProcessType As Integer, _
        ByRef Force32BitSolver As Boolean, _
        ByRef StiffCase As String _
    ) As Integer

    ''' <summary>
    ''' Stage and Original are optional, so a call can pass only CaseName and SF.
    ''' </summary>
    <DispId(8)> _
    Function ModifyUndeformedGeometry( _
        ByVal CaseName As String, _
        ByVal SF As Double, _
        Optional ByVal Stage As Integer = -1, _
        Optional ByVal Original As Boolean = False _
    ) As Integer

    <DispId(9)> _
    Function RunAnalysis( _
    ) As Integer

    ''' <summary>
    ''' Both SetActiveDOF and GetActiveDOF pass DOF ByRef as a Boolean array. An array read from
    ''' GetActiveDOF can be changed in place and handed straight back.
    ''' </summary>
    <DispId(10)> _
    Function SetActiveDOF( _
        ByRef DOF() As Boolean _
    ) As Integer

    ''' <summary>
    ''' All is optional and False when omitted, but Name and Run must still be supplied even when
    ''' All is set.
    ''' </summary>
    <DispId(11)> _
    Function SetRunCaseFlag( _
        ByVal Name As String, _
        ByVal Run As Boolean, _
        Optional ByVal All As Boolean = False _
    ) As Integer

    <DispId(12)> _
    Function SetSolverOption( _
        ByVal SolverType As Integer, _
        ByVal Force32BitSolver As Boolean, _
        Optional ByVal StiffCase As String = "" _
    ) As Integer

    <DispId(13)> _
    Function SetSolverOption_1( _
        ByVal SolverType As Integer, _
        ByVal SolverProcessType As Integer, _
        ByVal Force32BitSolver As Boolean, _
        Optional ByVal StiffCase As String = "" _
    ) As Integer

    ''' <summary>
    ''' Takes Mode, MaxDispl and Direction where ModifyUndeformedGeometry takes SF and Stage, and
    ''' keeps Original as an optional final argument.
    ''' </summary>
    <DispId(14)> _
    Function ModifyUndeformedGeometryModeShape( _
        ByVal CaseName As String, _
        ByVal Mode As Integer, _
        ByVal MaxDispl As Double, _
        ByVal Direction As Integer, _
        Optional ByVal Original As Boolean = False _
    ) As Integer

    ' Members of the newer edition that the bridge API (003) implements; DispIds follow on.
    <System.Runtime.InteropServices.DispId(15)> Function GetDesignResponseOption(ByRef NumberDesignThreads As Integer, ByRef NumberResponseRecoveryThreads As Integer, ByRef UseMemoryMappedFilesForResponseRecovery As Integer, ByRef ModelDifferencesOKWhenMergingResults As Boolean) As Integer
    ''' <summary>
    ''' The Get form returns the same four values ByRef in the order this setter takes them ByVal.
    ''' The third is an Integer, not a Boolean like the fourth.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(16)> Function SetDesignResponseOption(ByVal NumberDesignThreads As Integer, ByVal NumberResponseRecoveryThreads As Integer, ByVal UseMemoryMappedFilesForResponseRecovery As Integer, ByVal ModelDifferencesOKWhenMergingResults As Boolean) As Integer
    ''' <summary>
    ''' Drops Force32BitSolver and adds NumberParallelRuns as the third parameter.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(17)> Function GetSolverOption_2(ByRef SolverType As Integer, ByRef SolverProcessType As Integer, ByRef NumberParallelRuns As Integer, ByRef StiffCase As String) As Integer
    <System.Runtime.InteropServices.DispId(18)> Function SetSolverOption_2(ByVal SolverType As Integer, ByVal SolverProcessType As Integer, ByVal NumberParallelRuns As Integer, Optional ByVal StiffCase As String = "") As Integer
    ''' <summary>
    ''' Keeps the first three parameters of _2 and inserts ResponseFileSizeMaxMB and
    ''' NumberAnalysisThreads before StiffCase.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(19)> Function GetSolverOption_3(ByRef SolverType As Integer, ByRef SolverProcessType As Integer, ByRef NumberParallelRuns As Integer, ByRef ResponseFileSizeMaxMB As Integer, ByRef NumberAnalysisThreads As Integer, ByRef StiffCase As String) As Integer
    <System.Runtime.InteropServices.DispId(20)> Function SetSolverOption_3(ByVal SolverType As Integer, ByVal SolverProcessType As Integer, ByVal NumberParallelRuns As Integer, ByVal ResponseFileSizeMaxMB As Integer, ByVal NumberAnalysisThreads As Integer, Optional ByVal StiffCase As String = "") As Integer
    ''' <summary>
    ''' Takes only the source file name. No other merge setting is passed in this call.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(21)> Function MergeAnalysisResults(ByVal SourceFileName As String) As Integer
End Interface
