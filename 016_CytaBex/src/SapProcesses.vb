' Drives an iterative load-scaling solve against a structural analysis model and records it in a
' detailed log and a shorter report. Execute copies the base load case, writes headers, runs the
' copy once, and builds a finite-difference influence matrix through CalculateInfluenceMatrix. It
' then repeats solver step, scale-factor update, rerun and CheckTolerancesMet until convergence,
' stagnation, the iteration limit or a failed run. RunOneLoadCase and CheckAnalysisSuccessful set
' the shared _TERMINATE_FLAG, which every later step checks. The influence matrix is built once
' from the initial state and reused in every iteration.
Imports BelvoTec
Imports System.IO

Namespace CytaBex
''' <summary>
''' Keeps this class out of any COM type library, even when the assembly is COM-visible.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Friend Class SapProcesses

    ' Private variables:
    Private _plugin As cPlugin
    ''' <summary>
    ''' Holds the load assignments, constraint definitions, tolerances and output settings; scale
    ''' factors in its LoadAssignments are changed in place during the solve.
    ''' </summary>
    Private _LOD As LoadOptimizationDataBase
    ''' <summary>
    ''' Receives every intermediate vector and matrix; flushed after each iteration so progress
    ''' survives an aborted run.
    ''' </summary>
    Private _logWriter As StreamWriter
    ''' <summary>
    ''' Gets the same header as the log but only the final scale factors, constraint values and
    ''' errors.
    ''' </summary>
    Private _reportWriter As StreamWriter
    Private _ProgramName As String
    Private _ProgramVersion As String
    Private _ProgramFileVersion As String
    Private _Units As String
    ''' <summary>
    ''' Set by RunOneLoadCase after each analysis; Execute and CalculateInfluenceMatrix read it
    ''' after every run and stop early when it is True.
    ''' </summary>
    Private _TERMINATE_FLAG As Boolean = False

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="loadOptimizationData">LoadOptimizationData object instance</param>
    ''' <param name="programName">Name of the program</param>
    ''' <param name="programVersion">Program version</param>
    ''' <param name="programFileVersion">Version Updated Rev Date (as string)</param>
    ''' <param name="units">length units string</param>
    Sub New(ByRef plugin As cPlugin, ByVal loadOptimizationData As LoadOptimizationDataBase, ByVal programName As String, ByVal programVersion As String, ByVal programFileVersion As String, ByVal units As String)
        ' Only stores the arguments; no model or file work happens until Execute.
        _plugin = plugin
        _LOD = loadOptimizationData
        _ProgramName = programName
        _ProgramVersion = programVersion
        _ProgramFileVersion = programFileVersion
        _Units = units
    End Sub

    Public Sub Execute()

        ' Kept so the total elapsed time can be written at the end as a TimeSpan.
        Dim startTime As Date = Now()
        Dim dateTimeString As String = CType(startTime, String)
        dateTimeString = dateTimeString.Replace(" ", "_").Replace("/", "_").Replace(":", "_")

        ' Copy the Base Load Case.
        Dim optLCName As String = _LOD.BaseLoadCaseName + "_" + _LOD.Name
        ' Every later run, perturbation and update targets this copy, named from the base case and
        ' the data name (base "DEAD", name "Opt1" gives "DEAD_Opt1").
        _LOD.CopyLoadCase(_plugin, optLCName, "")

        Dim impLogFile As String = _LOD.OutputPath + sep + _LOD.OutputFileName + ".LoadOptLog"
        ' Created before the Try, so the Finally block only ever closes a log that exists.
        _logWriter = File.CreateText(impLogFile)
        Try

        ' The report shares the log's folder and base name and differs only by extension.
        Dim impReportFile As String = _LOD.OutputPath + sep + _LOD.OutputFileName + ".LoadOptReport"
        _reportWriter = File.CreateText(impReportFile)

        _logWriter.WriteLine(_ProgramName + " v" + _ProgramVersion)
        _logWriter.WriteLine()
        _logWriter.WriteLine("Model Name: " + _LOD.PhysicalModelNameOnly)
        _logWriter.WriteLine()

        _logWriter.WriteLine("Units: " + _Units)

        _reportWriter.WriteLine(_ProgramName + " v" + _ProgramVersion)
        _reportWriter.WriteLine()
        _reportWriter.WriteLine("Model Name: " + _LOD.PhysicalModelNameOnly)
        _reportWriter.WriteLine()
        _reportWriter.WriteLine("Units: " + _Units)

        _LOD.Write(_logWriter)
        _LOD.Write(_reportWriter)

        ' Compares variables with goals: 3 variables and 2 goals is an optimization, 2 and 2 is
        ' determinate, and 2 variables with 3 goals is best fit.
        Dim optimizationProblem As Boolean = (_LOD.LoadAssignments.GetNumVariables() > _LOD.ConstraintDefinitions.GetGoals.Data.Length)
        Dim determinateProblem As Boolean = (_LOD.LoadAssignments.GetNumVariables() = _LOD.ConstraintDefinitions.GetGoals.Data.Length)

        _logWriter.WriteLine()
        _logWriter.WriteLine()
        _reportWriter.WriteLine()
        _reportWriter.WriteLine()

        If optimizationProblem Then
            _logWriter.WriteLine("Optimization (Minimum Cost) Problem; Objective Function Type: " + _LOD.ObjectiveFunctionType)
            _reportWriter.WriteLine("Optimization (Minimum Cost) Problem; Objective Function Type: " + _LOD.ObjectiveFunctionType)
        ElseIf determinateProblem Then
            _logWriter.WriteLine("Determinate Problem; Only Goals will be utilized")
            _reportWriter.WriteLine("Determinate Problem; Only Goals will be utilized")
        Else
            _logWriter.WriteLine("Best Fit (Maximum Benefit) Problem; Only Goals will be utilized")
            _reportWriter.WriteLine("Best Fit (Maximum Benefit) Problem; Only Goals will be utilized")
        End If
        _logWriter.WriteLine()
        _reportWriter.WriteLine()
        _logWriter.WriteLine("Number of Variables: " + CType(_LOD.LoadAssignments.GetNumVariables(), String))
        _reportWriter.WriteLine("Number of Variables: " + CType(_LOD.LoadAssignments.GetNumVariables(), String))
        _logWriter.WriteLine("Number of Goals: " + CType(_LOD.ConstraintDefinitions.GetGoals.Data.Length, String))
        _reportWriter.WriteLine("Number of Goals: " + CType(_LOD.ConstraintDefinitions.GetGoals.Data.Length, String))
        If optimizationProblem Then
            ' Limits are listed only for optimization problems, because only those solve against
            ' the limits as well as the goals.
            _logWriter.WriteLine("Number of Limits: " + CType(_LOD.ConstraintDefinitions.GetLimits.Data.Length, String))
            _reportWriter.WriteLine("Number of Limits: " + CType(_LOD.ConstraintDefinitions.GetLimits.Data.Length, String))
        End If

        ' Run the initial analysis.
        RunOneLoadCase(optLCName)

        ' Skips the whole solve when the initial run of the copied case failed.
        If Not _TERMINATE_FLAG Then
            ' Get the vector of constraint values.
            Dim constraintDefs As ConstraintDefinitionCollection
            Dim constraintsDescriptiveString As String
            ' Optimization uses the full collection of goals and limits; determinate and best-fit
            ' problems use only the goals. This choice fixes the length of every constraint vector
            ' below.
            If optimizationProblem Then
                constraintDefs = _LOD.ConstraintDefinitions
                constraintsDescriptiveString = "Goal and Limit"
            Else
                constraintDefs = _LOD.ConstraintDefinitions.GetGoals()
                constraintsDescriptiveString = "Goal"
            End If
            Dim constraintLabels As String() = constraintDefs.GetLabels(16)
            Dim currentConstraintVals As Double() = constraintDefs.RetrieveConstraintValues(_plugin, optLCName)
            PrintVectwLabels(_logWriter, currentConstraintVals, constraintLabels, "Initial " + constraintsDescriptiveString + " Values")
            Dim errors As Double() = constraintDefs.CalculateConstraintErrors(currentConstraintVals)
            PrintVectwLabels(_logWriter, errors, constraintLabels, "Initial " + constraintsDescriptiveString + " Errors")
            ' Check if tolerance is already met by chance.
            Dim previousConstraintVals As Double() = Nothing
            Dim deltaScaleFactors As Double()
            Dim iterationNumber As Integer = 0
            ' Called with iteration 0, so the initial values are not stored as previous values and
            ' stagnation cannot be reported yet.
            Dim convergenceFlag As Integer = CheckTolerancesMet(_LOD.CONVERGENCE_TOLERANCE, constraintDefs, currentConstraintVals, errors, previousConstraintVals, iterationNumber)
            ' Each variable is perturbed around the initial state here; the matrix is not
            ' recomputed later, so each iteration uses these initial sensitivities.
            Dim infMatrix As Double(,) = CalculateInfluenceMatrix(optLCName, _LOD.LoadAssignments, constraintDefs, currentConstraintVals)
            ' CalculateInfluenceMatrix may have stopped on a failed run, and its returned matrix
            ' is then not usable.
            If Not _TERMINATE_FLAG Then
                PrintMatrix(_logWriter, infMatrix, "Initial Influence Matrix")
                Dim scaleFactorLabels As String() = _LOD.LoadAssignments.GetLabelsForVariable()

                iterationNumber = 1
                _logWriter.Flush()
                _reportWriter.Flush()
                ' And binds tighter than Or, so a Linear Static case always gets iteration 1.
                ' Otherwise the loop continues while unconverged and under the limit with no
                ' failed run. For optimization, unconverged means a flag other than 1, so
                ' stagnation (2) does not stop it; for other problems it means a flag below 1.
                While (_LOD.BaseLoadCaseType = "Linear Static" And iterationNumber <= 1) Or ((optimizationProblem And convergenceFlag <> 1) Or (Not optimizationProblem And convergenceFlag < 1)) And iterationNumber <= _LOD.MAXIMUM_ITERATIONS And Not _TERMINATE_FLAG
                    _logWriter.WriteLine()
                    _logWriter.WriteLine()
                    _logWriter.WriteLine("*************** Iteration " + CType(iterationNumber, String) + " ***************")
                    ' The step aims at a scaled share of the remaining error; an error of 10 with
                    ' an acceleration factor of 0.5 gives a target of 5.
                    Dim currentTargetVector As Double() = ScaleVector(errors, _LOD.ACCELERATION_FACTOR)
                    PrintVectwLabels(_logWriter, currentTargetVector, constraintLabels, "Current Target Vector")
                    ' Solve for deltaSF
                    Dim le As New ExtremeSolver(_LOD.OutputPath, _LOD.OutputFileName + "_Iteration_" + CType(iterationNumber, String) + "_", _logWriter)
                    Dim problemInfeasible As Boolean = False
                    If optimizationProblem Then
                        Select Case _LOD.ObjectiveFunctionType
                            Case "Sum of Squares"
                                ' Minimizes a sum-of-squares objective built from the variable
                                ' costs, subject to the goal and limit senses; problemInfeasible
                                ' is passed so the solver can report an infeasible problem.
                                deltaScaleFactors = le.SolveLPSumOfSquares1(_LOD.LoadAssignments().GetCostsForVariable(), infMatrix, currentTargetVector, constraintDefs.GetSenses(), problemInfeasible)
                        End Select
                    Else
                        ' Weights each goal row by its benefit on both sides, so the least-squares
                        ' fit favours high-benefit goals.
                        Dim constraintBenefitsVector As Double() = _LOD.ConstraintDefinitions.GetGoals().GetBenefits()
                        Dim benefitsScaledErrors As Double() = ElementMultiplyVectors(constraintBenefitsVector, currentTargetVector)
                        Dim benefitsLHS As Double(,) = ApplyBenefitsLHS(constraintBenefitsVector, infMatrix)
                        PrintVectwLabels(_logWriter, benefitsScaledErrors, constraintLabels, "Benefits Current Target Vector")
                        deltaScaleFactors = le.SolveLeastSquare(benefitsLHS, benefitsScaledErrors, 0)
                    End If
                    ' Jumps straight to the Finally block, so the files are closed without writing
                    ' a final summary.
                    If problemInfeasible Then
                        MsgBox("Optimal solution could not be found. Please check for redundant variables or overly restrictive goals or limits.")
                        GoTo TerminateAnalysis
                    End If

                    PrintVectwLabels(_logWriter, deltaScaleFactors, scaleFactorLabels, "Resultant Scale Factor Deltas")
                    ' Update the Scale Factors.
                    ' Only adjust the scale factor of the assigns if they are variables.
                    Dim index As Integer = 0
                    ' Deltas belong only to entries marked "Variable", in collection order, which
                    ' matches the column order of the influence matrix.
                    For Each assignment As LoadAssignment In _LOD.LoadAssignments.Data
                        If assignment.Variable = "Variable" Then
                            assignment.ScaleFactor += deltaScaleFactors.ElementAt(index)
                            index += 1
                        End If
                    Next

                    PrintVectwLabels(_logWriter, _LOD.LoadAssignments.GetScaleFactors(), scaleFactorLabels, "Resultant Scale Factors")
                    ' Pushes the new factors into the copied case before rerunning it; without
                    ' this the rerun would reproduce the previous results.
                    _LOD.UpdateScaleFactors(_plugin, optLCName, _LOD.LoadAssignments)
                    RunOneLoadCase(optLCName)
                    If _TERMINATE_FLAG Then
                        GoTo TerminateAnalysis
                    End If
                    ' Recomputes values and errors from the fresh run so the next target vector
                    ' and the convergence check use current results.
                    currentConstraintVals = constraintDefs.RetrieveConstraintValues(_plugin, optLCName)
                    PrintVectwLabels(_logWriter, currentConstraintVals, constraintLabels, constraintsDescriptiveString + " Values")
                    errors = constraintDefs.CalculateConstraintErrors(currentConstraintVals)
                    PrintVectwLabels(_logWriter, errors, constraintLabels, constraintsDescriptiveString + " Errors")
                    ' Also stores these values through the ByRef argument for the stagnation test
                    ' on the next pass.
                    convergenceFlag = CheckTolerancesMet(_LOD.CONVERGENCE_TOLERANCE, constraintDefs, currentConstraintVals, errors, previousConstraintVals, iterationNumber)

                    iterationNumber += 1
                    _logWriter.Flush()
                End While

                ' Check result and post message
                _logWriter.WriteLine()
                _logWriter.WriteLine()
                _logWriter.WriteLine("********************************************")
                _logWriter.WriteLine()
                _reportWriter.WriteLine()
                _reportWriter.WriteLine()
                _reportWriter.WriteLine("********************************************")
                _reportWriter.WriteLine()
                ' Linear Static results are reported as a linear solution regardless of the
                ' convergence flag.
                If _LOD.BaseLoadCaseType = "Linear Static" Then
                    _logWriter.WriteLine("Linear solution found.")
                    _reportWriter.WriteLine("Linear solution found.")
                    MsgBox("Linear solution found. See log for details.")
                ElseIf convergenceFlag = 1 Then
                    _logWriter.WriteLine("Optimal solution found.")
                    _reportWriter.WriteLine("Optimal solution found.")
                    MsgBox("Optimal solution found. See log for details.")
                ElseIf convergenceFlag = 2 Then
                    ' Stagnation is a failure for optimization and determinate problems, but for
                    ' best fit it is the expected end point.
                    If optimizationProblem Or determinateProblem Then
                        _logWriter.WriteLine("Optimal solution not found; no further improvement of solution possible.")
                        _reportWriter.WriteLine("Optimal solution not found; no further improvement of solution possible.")
                        MsgBox("Optimal solution not found; no further improvement of solution possible. See log for details.")
                    Else
                        _logWriter.WriteLine("Best-Fit solution found.")
                        _reportWriter.WriteLine("Best-Fit solution found.")
                        MsgBox("Best-Fit solution found. See log for details.")
                    End If
                ElseIf iterationNumber > _LOD.MAXIMUM_ITERATIONS Then
                    _logWriter.WriteLine("Maximum number of iterations exceeded!")
                    _reportWriter.WriteLine("Maximum number of iterations exceeded!")
                    MsgBox("Maximum number of iterations exceeded! See log for details.")
                End If

                PrintVectwLabels(_logWriter, _LOD.LoadAssignments.GetScaleFactors(), scaleFactorLabels, "Final Scale Factors")
                _logWriter.WriteLine()
                _logWriter.Write("Total time: ")
                ' Subtracting two Date values yields a TimeSpan, which is written in its default
                ' text form.
                _logWriter.WriteLine(Now() - startTime)
                _logWriter.WriteLine()

                PrintVectwLabels(_reportWriter, _LOD.LoadAssignments.GetScaleFactors(), scaleFactorLabels, "Final Scale Factors")
                PrintVectwLabels(_reportWriter, currentConstraintVals, constraintLabels, constraintsDescriptiveString + " Values")
                PrintVectwLabels(_reportWriter, errors, constraintLabels, constraintsDescriptiveString + " Errors")
                _reportWriter.WriteLine()
                _reportWriter.Write("Total time: ")
                _reportWriter.WriteLine(Now() - startTime)
                _reportWriter.WriteLine()
            End If
        End If

' Shared jump target for both abort paths inside the loop; falling into it leads directly to the
' Finally block.
TerminateAnalysis:
        Finally
        ' Close the log and report files.
        Try
            ' The empty Catch keeps errors raised while finishing or closing either writer from
            ' leaving Execute.
            _logWriter.WriteLine()
            _logWriter.Close()
            _reportWriter.WriteLine()
            _reportWriter.Close()
        Catch ex As Exception

        End Try
        End Try

    End Sub

    ''' <summary>
    ''' Runs a specified load case using the API functions and then checks that it ran to completion.
    ''' </summary>
    ''' <param name="loadCaseName">Name of the load case to be run</param>
    Private Sub RunOneLoadCase(ByVal loadCaseName As String)
        ' Only run the specified load case.
        _plugin.sapModel.Analyze.SetRunCaseFlag("Ignored", False, True)
        ' The first call uses its last argument to switch every case off, which makes its name
        ' argument irrelevant; this call then switches on only the target case.
        _plugin.sapModel.Analyze.SetRunCaseFlag(loadCaseName, True, False)
        ' Run it.
        _plugin.sapModel.Analyze.RunAnalysis()
        ' Check if the analysis completed successfully. If not, terminate.
        _TERMINATE_FLAG = Not CheckAnalysisSuccessful(loadCaseName)
        If _TERMINATE_FLAG Then
            MsgBox("Analysis was canceled or failed to complete.")
        End If
    End Sub

    ''' <summary>
    ''' Checks that the most recent run of the specified load case ran to completion
    ''' </summary>
    ''' <param name="loadCaseName">Name of the specified load case in the model</param>
    Private Function CheckAnalysisSuccessful(ByVal loadCaseName As String) As Boolean

        ' Filled by GetCaseStatus through its by-reference arguments.
        Dim lNumberItems As Integer
        Dim strLoadCase() As String
        Dim lStatus() As Integer

        ' All load cases run with flag set to active.
        _plugin.sapModel.Analyze.GetCaseStatus(lNumberItems, strLoadCase, lStatus)

        ' Looks up the target case by exact name in the returned case list and reads the status at
        ' the same position.
        Dim index As Integer = Array.IndexOf(strLoadCase, loadCaseName)

        ' A solution status of 4 means the load case finished.
        If lStatus.ElementAt(index) = 4 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Checks the tolerances of the current iteration results.
    ''' </summary>
    Private Function CheckTolerancesMet(ByVal relativeTolerance As Double, ByVal constraintDefs As ConstraintDefinitionCollection, ByVal constraintVals As Double(), ByVal errors As Double(), ByRef previousConstraintVals As Double(), ByVal iterationNumber As Integer) As Integer

        ' Starts True and is cleared by the first constraint that fails both the absolute and the
        ' relative test.
        Dim relativeConvergenceAchieved As Boolean = True
        Dim stagnated As Boolean = False

        ' Check if the relative tolerance has been met.
        If errors.Length = constraintDefs.Data.Length And constraintVals.Length = constraintDefs.Data.Length Then
            Dim denominator As Double
            For index As Integer = 0 To errors.Length - 1 Step 1
                Dim absoluteTolIsMet As Boolean = False
                ' A ">=" goal with target 100 and tolerance 2 passes at 98.5, because 98.5 >= 100
                ' - 2. An unrecognised sense never passes the absolute test.
                Select Case constraintDefs.Item(index).Sense
                    Case ">="
                        ' Check the tolerance for >= constraint.
                        If constraintVals(index) >= (constraintDefs.Item(index).TargetValue - Math.Abs(constraintDefs.Item(index).AbsoluteTolerance)) Then
                            absoluteTolIsMet = True
                        End If
                    Case "="
                        If Math.Abs(constraintVals(index) - constraintDefs.Item(index).TargetValue) <= Math.Abs(constraintDefs.Item(index).AbsoluteTolerance) Then
                            absoluteTolIsMet = True
                        End If
                    Case "<="
                        If constraintVals(index) <= (constraintDefs.Item(index).TargetValue + Math.Abs(constraintDefs.Item(index).AbsoluteTolerance)) Then
                            absoluteTolIsMet = True
                        End If
                End Select
                ' Only constraints outside the absolute band go on to the relative test.
                If Not absoluteTolIsMet AndAlso Math.Abs(errors(index)) > constraintDefs.Item(index).AbsoluteTolerance Then
                    ' Calculate the relative tolerance.
                    denominator = (Math.Abs(constraintDefs(index).TargetValue) + Math.Abs(constraintVals(index))) / 2
                    If denominator > 0 Then
                        If Math.Abs(errors(index) / denominator) > relativeTolerance Then
                            relativeConvergenceAchieved = False
                            Exit For
                        End If
                    Else
                        ' A zero denominator means target and value are both zero, so no ratio
                        ' exists and the constraint counts as unconverged.
                        relativeConvergenceAchieved = False
                        Exit For
                    End If
                End If
            Next
        Else
            Throw New ArgumentException("SapProcesses.CheckRelativeToleranceMet; ArgumentException Occurred")
        End If

        ' If the relative tolerance cannot be met because the solution seems to be no longer improving, then stop
        ' the iterations.
        If iterationNumber > 1 And Not relativeConvergenceAchieved Then
            stagnated = True
            If previousConstraintVals.Length = constraintVals.Length Then
                For index As Integer = 0 To errors.Length - 1 Step 1
                    If Math.Abs(constraintVals(index) - previousConstraintVals(index)) > constraintDefs.Item(index).AbsoluteTolerance Then
                        stagnated = False
                        Exit For
                    End If
                Next
            Else
                Throw New ArgumentException("SapProcesses.CheckRelativeToleranceMet; ArgumentException Occurred")
            End If
        End If

        ' Only iteration calls store values, so the first iteration's values are the first
        ' baseline for comparison.
        If iterationNumber > 0 Then
            previousConstraintVals = constraintVals
        End If

        ' Convergence takes priority over stagnation: 1 converged, 2 stagnated, 0 keep iterating.
        If relativeConvergenceAchieved Then
            Return 1
        ElseIf stagnated Then
            Return 2
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Builds one column per variable by forward difference, measuring how every constraint
    ''' responds to a unit change in that scale factor.
    ''' </summary>
    Private Function CalculateInfluenceMatrix(ByVal loadCaseName As String, ByVal loadAssigns As LoadAssignmentCollection, ByVal constraintDefs As ConstraintDefinitionCollection, ByVal baseConstraintValues As Double()) As Double(,)
        _logWriter.WriteLine()
        _logWriter.WriteLine("Perturbing Objective Function Variables Data")
        ' Starts with zero columns and grows by one column per variable, so the column count
        ' equals the number of variables.
        Dim infMatrix As Double(,) = New Double(constraintDefs.Data.Length - 1, -1) {}
        For i As Integer = 0 To loadAssigns.Data.Length - 1 Step 1
            If loadAssigns.Data.ElementAt(i).Variable = "Variable" Then
                _logWriter.WriteLine()
                _logWriter.WriteLine("Perturbing " + loadAssigns.Data(i).LoadName)
                _logWriter.WriteLine()
                _logWriter.WriteLine("Original Scale Factor: " + CType(loadAssigns.Data(i).ScaleFactor, String))
                _logWriter.WriteLine()
                _logWriter.WriteLine("Perturbation Factor: " + CType(loadAssigns.Data(i).PerturbationFactor, String))
                _logWriter.WriteLine()
                Dim origScaleFactor As Double = loadAssigns.Data(i).ScaleFactor
                ' Raises the factor by that variable's perturbation factor, with all other factors
                ' left at their current values.
                Dim perturbedScaleFactor As Double = origScaleFactor + loadAssigns.Data(i).PerturbationFactor
                _logWriter.WriteLine("Perturbed Scale Factor: " + CType(perturbedScaleFactor, String))
                _logWriter.WriteLine()
                loadAssigns.Data(i).ScaleFactor = perturbedScaleFactor
                ' The model is updated and rerun for every variable, so building the matrix costs
                ' one analysis per variable.
                _LOD.UpdateScaleFactors(_plugin, loadCaseName, loadAssigns)
                RunOneLoadCase(loadCaseName)
                If _TERMINATE_FLAG Then
                    GoTo TerminateAnalysis
                End If
                Dim perturbedConstraintVals As Double() = constraintDefs.RetrieveConstraintValues(_plugin, loadCaseName)
                Dim modifiedPerturbedConstraintVals As Double() = SubtractVectors(perturbedConstraintVals, baseConstraintValues)
                ' Divides the change by the perturbation size: base 10, perturbed 10.5 and
                ' perturbation 0.1 give 5.
                Dim colOfInfMatrix As Double() = ScaleVector(modifiedPerturbedConstraintVals, 1 / loadAssigns.Data(i).PerturbationFactor)
                ' Preserve only allows the last dimension to change, which is why variables are
                ' columns and constraints are rows.
                ReDim Preserve infMatrix(constraintDefs.Data.Length - 1, infMatrix.GetLength(1))
                For j As Integer = 0 To colOfInfMatrix.Length - 1 Step 1
                    infMatrix(j, infMatrix.GetLength(1) - 1) = colOfInfMatrix(j)
                Next
                ' Restores the original factor and pushes it to the model, so each later column is
                ' measured from the same base state.
                loadAssigns.Data(i).ScaleFactor = origScaleFactor
                _LOD.UpdateScaleFactors(_plugin, loadCaseName, loadAssigns)
            End If
        Next
        Return infMatrix

' Reached only after a failed run; the function then returns no matrix, and Execute checks the
' flag before using it.
TerminateAnalysis:

    End Function

    ''' <summary>
    ''' Multiplying by diag(b) scales row i of the influence matrix by benefit i; a benefit of 2
    ''' doubles that goal's row to match its doubled target entry.
    ''' </summary>
    Private Function ApplyBenefitsLHS(ByVal benefitVector As Double(), ByVal influenceMatrix As Double(,)) As Double(,)

        ' Multiply the influence matrix by the diagonal matrix of benefit values.
        Return MatrixMultiply(DiagonalMatrixFromVector(benefitVector), influenceMatrix)

    End Function

End Class
End Namespace
