' Adapts an inner object to the cAnalysisResultsSetup interface by forwarding each call, with its
' arguments unchanged, to ObjInner from the cWrapper base. Each inner call's integer status is
' returned as is. No state is kept here. ByRef arguments are passed on ByRef, so values written by
' the inner call reach the original caller. Which inner object is used is decided entirely by the
' base constructor, from either an existing object or a channel name.
Option Explicit On
Option Strict On

Friend Class wAnalysisResultsSetup
	Inherits cWrapper(Of cAnalysisResultsSetup)
	Implements cAnalysisResultsSetup

	#Region "Methods"

		''' <summary>
		''' Every member is Private, so it is reached only through the interface. Each returns the
		''' inner status code unchanged, and this layer adds no checks or translation.
		''' </summary>
		Private Function DeselectAllCasesAndCombosForOutput() As Integer Implements cAnalysisResultsSetup.DeselectAllCasesAndCombosForOutput
			Return ObjInner.DeselectAllCasesAndCombosForOutput()
		End Function
		''' <summary>
		''' Selected is filled by the inner call. Passing it ByRef through both layers is what
		''' carries that value back out.
		''' </summary>
		Private Function GetCaseSelectedForOutput(Name As String, ByRef Selected As Boolean) As Integer Implements cAnalysisResultsSetup.GetCaseSelectedForOutput
			Return ObjInner.GetCaseSelectedForOutput(Name, Selected)
		End Function
		Private Function GetComboSelectedForOutput(Name As String, ByRef Selected As Boolean) As Integer Implements cAnalysisResultsSetup.GetComboSelectedForOutput
			Return ObjInner.GetComboSelectedForOutput(Name, Selected)
		End Function
		''' <summary>
		''' All three coordinates are output values written by the inner call.
		''' </summary>
		Private Function GetOptionBaseReactLoc(ByRef GX As Double, ByRef GY As Double, ByRef GZ As Double) As Integer Implements cAnalysisResultsSetup.GetOptionBaseReactLoc
			Return ObjInner.GetOptionBaseReactLoc(GX, GY, GZ)
		End Function
		''' <summary>
		''' The start, end and all-modes flag come back together from one inner call.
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
		''' When Selected is omitted, True is forwarded, so passing only Name selects that case.
		''' </summary>
		Private Function SetCaseSelectedForOutput(Name As String, Optional Selected As Boolean = True) As Integer Implements cAnalysisResultsSetup.SetCaseSelectedForOutput
			Return ObjInner.SetCaseSelectedForOutput(Name, Selected)
		End Function
		Private Function SetComboSelectedForOutput(Name As String, Optional Selected As Boolean = True) As Integer Implements cAnalysisResultsSetup.SetComboSelectedForOutput
			Return ObjInner.SetComboSelectedForOutput(Name, Selected)
		End Function
		Private Function SetOptionBaseReactLoc(GX As Double, GY As Double, GZ As Double) As Integer Implements cAnalysisResultsSetup.SetOptionBaseReactLoc
			Return ObjInner.SetOptionBaseReactLoc(GX, GY, GZ)
		End Function
		''' <summary>
		''' When BuckModeAll is omitted, False is forwarded along with the given start and end.
		''' </summary>
		Private Function SetOptionBucklingMode(BuckModeStart As Integer, BuckModeEnd As Integer, Optional BuckModeAll As Boolean = False) As Integer Implements cAnalysisResultsSetup.SetOptionBucklingMode
			Return ObjInner.SetOptionBucklingMode(BuckModeStart, BuckModeEnd, BuckModeAll)
		End Function
		Private Function SetOptionDirectHist(Value As Integer) As Integer Implements cAnalysisResultsSetup.SetOptionDirectHist
			Return ObjInner.SetOptionDirectHist(Value)
		End Function
		Private Function SetOptionModalHist(Value As Integer) As Integer Implements cAnalysisResultsSetup.SetOptionModalHist
			Return ObjInner.SetOptionModalHist(Value)
		End Function
		''' <summary>
		''' When ModeShapesAll is omitted, False is forwarded, the same pattern as the buckling-mode
		''' setter.
		''' </summary>
		Private Function SetOptionModeShape(ModeShapeStart As Integer, ModeShapeEnd As Integer, Optional ModeShapesAll As Boolean = False) As Integer Implements cAnalysisResultsSetup.SetOptionModeShape
			Return ObjInner.SetOptionModeShape(ModeShapeStart, ModeShapeEnd, ModeShapesAll)
		End Function
		Private Function SetOptionMultiStepStatic(Value As Integer) As Integer Implements cAnalysisResultsSetup.SetOptionMultiStepStatic
			Return ObjInner.SetOptionMultiStepStatic(Value)
		End Function
		Private Function SetOptionMultiValuedCombo(Value As Integer) As Integer Implements cAnalysisResultsSetup.SetOptionMultiValuedCombo
			Return ObjInner.SetOptionMultiValuedCombo(Value)
		End Function
		Private Function SetOptionNLStatic(Value As Integer) As Integer Implements cAnalysisResultsSetup.SetOptionNLStatic
			Return ObjInner.SetOptionNLStatic(Value)
		End Function

		Private Function GetOptionPSD(ByRef Value As Integer) As Integer Implements cAnalysisResultsSetup.GetOptionPSD
			Return ObjInner.GetOptionPSD(Value)
		End Function

		''' <summary>
		''' Two outputs come back from one inner call: Value and SteadyStateOption.
		''' </summary>
		Private Function GetOptionSteadyState(ByRef Value As Integer, ByRef SteadyStateOption As Integer) As Integer Implements cAnalysisResultsSetup.GetOptionSteadyState
			Return ObjInner.GetOptionSteadyState(Value, SteadyStateOption)
		End Function

		Private Function GetSectionCutSelectedForOutput(Name As String, ByRef Selected As Boolean) As Integer Implements cAnalysisResultsSetup.GetSectionCutSelectedForOutput
			Return ObjInner.GetSectionCutSelectedForOutput(Name, Selected)
		End Function

		''' <summary>
		''' A single flag is forwarded, applying Selected across all section cuts in one call.
		''' </summary>
		Private Function SelectAllSectionCutsForOutput(Selected As Boolean) As Integer Implements cAnalysisResultsSetup.SelectAllSectionCutsForOutput
			Return ObjInner.SelectAllSectionCutsForOutput(Selected)
		End Function

		Private Function SetOptionPSD(Value As Integer) As Integer Implements cAnalysisResultsSetup.SetOptionPSD
			Return ObjInner.SetOptionPSD(Value)
		End Function

		''' <summary>
		''' Both integers are forwarded in order. They must match the pair read back by
		''' GetOptionSteadyState.
		''' </summary>
		Private Function SetOptionSteadyState(Value As Integer, SteadyStateOption As Integer) As Integer Implements cAnalysisResultsSetup.SetOptionSteadyState
			Return ObjInner.SetOptionSteadyState(Value, SteadyStateOption)
		End Function

		Private Function SetSectionCutSelectedForOutput(Name As String, Selected As Boolean) As Integer Implements cAnalysisResultsSetup.SetSectionCutSelectedForOutput
			Return ObjInner.SetSectionCutSelectedForOutput(Name, Selected)
		End Function


	#End Region


	#Region "Constructors"

		''' <summary>
		''' Wraps an object that already exists; the base class stores it as ObjInner.
		''' </summary>
		Public Sub New(objInner As Object)
			MyBase.New(objInner)
		End Sub

		''' <summary>
		''' Builds the wrapper from a channel name; resolving the inner object is left to cWrapper.
		''' </summary>
		Public Sub New(channelName As String)
			MyBase.New(channelName)
		End Sub

	#End Region

End Class
