' Declares the settings interface reached through cAnalysisResults.Setup. It holds Get and Set
' pairs over named options, plus per-name selection of cases, combinations and section cuts. Every
' Set member has a Get partner that returns the same values ByRef in the order the setter takes
' them ByVal, so a value read can be written back unchanged.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' DispIds are scoped to each interface, so numbering restarts at 1 here without clashing with
''' cAnalysisResults, and the Guid gives this interface its own identity.
''' </summary>
<Guid("ec06fc1a-df80-4d0f-89a0-7727b6aa7a16")> _
Public Interface cAnalysisResultsSetup

    ''' <summary>
    ''' Takes no arguments and covers cases and combinations only. Section cuts have their own bulk
    ''' member, SelectAllSectionCutsForOutput, which takes the Boolean to apply.
    ''' </summary>
    <DispId(1)> _
    Function DeselectAllCasesAndCombosForOutput() As Integer

    <DispId(2)> _
    Function GetCaseSelectedForOutput( _
        ByVal Name As String, _
        ByRef Selected As Boolean _
    ) As Integer

    <DispId(3)> _
    Function GetComboSelectedForOutput( _
        ByVal Name As String, _
        ByRef Selected As Boolean _
    ) As Integer

    <DispId(4)> _
    Function GetOptionBaseReactLoc( _
        ByRef GX As Double, _
        ByRef GY As Double, _
        ByRef GZ As Double _
    ) As Integer

    <DispId(5)> _
    Function GetOptionBucklingMode( _
        ByRef BuckModeStart As Integer, _
        ByRef BuckModeEnd As Integer, _
        ByRef BuckModeAll As Boolean _
    ) As Integer

    <DispId(6)> _
    Function GetOptionDirectHist( _
        ByRef Value As Integer _
    ) As Integer

    <DispId(7)> _
    Function GetOptionModalHist( _
        ByRef Value As Integer _
    ) As Integer

    <DispId(8)> _
    Function GetOptionModeShape( _
        ByRef ModeShapeStart As Integer, _
        ByRef ModeShapeEnd As Integer, _
        ByRef ModeShapesAll As Boolean _
    ) As Integer

    <DispId(9)> _
    Function GetOptionMultiStepStatic( _
        ByRef Value As Integer _
    ) As Integer

    <DispId(10)> _
    Function GetOptionMultiValuedCombo( _
        ByRef Value As Integer _
    ) As Integer

    <DispId(11)> _
    Function GetOptionNLStatic( _
        ByRef Value As Integer _
    ) As Integer

    ''' <summary>
    ''' Selected defaults to True, so SetCaseSelectedForOutput("CASE1") selects CASE1, and clearing
    ''' one case needs an explicit False. SetComboSelectedForOutput follows the same default, but
    ''' SetSectionCutSelectedForOutput has none and always needs the Boolean.
    ''' </summary>
    <DispId(12)> _
    Function SetCaseSelectedForOutput( _
        ByVal Name As String, _
        Optional ByVal Selected As Boolean = True _
    ) As Integer

    <DispId(13)> _
    Function SetComboSelectedForOutput( _
        ByVal Name As String, _
        Optional ByVal Selected As Boolean = True _
    ) As Integer

    <DispId(14)> _
    Function SetOptionBaseReactLoc( _
        ByVal GX As Double, _
        ByVal GY As Double, _
        ByVal GZ As Double _
    ) As Integer

    ''' <summary>
    ''' BuckModeAll defaults to False when omitted, unlike the Selected flags, which default to
    ''' True. SetOptionModeShape uses the same start, end and optional-False pattern.
    ''' </summary>
    <DispId(15)> _
    Function SetOptionBucklingMode( _
        ByVal BuckModeStart As Integer, _
        ByVal BuckModeEnd As Integer, _
        Optional ByVal BuckModeAll As Boolean = False _
    ) As Integer

    <DispId(16)> _
    Function SetOptionDirectHist( _
        ByVal Value As Integer _
    ) As Integer

    <DispId(17)> _
    Function SetOptionModalHist( _
        ByVal Value As Integer _
    ) As Integer

    <DispId(18)> _
    Function SetOptionModeShape( _
        ByVal ModeShapeStart As Integer, _
        ByVal ModeShapeEnd As Integer, _
        Optional ByVal ModeShapesAll As Boolean = False _
    ) As Integer

    <DispId(19)> _
    Function SetOptionMultiStepStatic( _
        ByVal Value As Integer _
    ) As Integer

    <DispId(20)> _
        Function SetOptionMultiValuedCombo(ByVal Value As Integer) As Integer

    <DispId(21)> _
        Function SetOptionNLStatic(ByVal Value As Integer) As Integer

    <DispId(22)> _
    Function GetOptionPSD( _
        ByRef Value As Integer _
    ) As Integer

    ''' <summary>
    ''' The steady state pair carries two Integers, Value and SteadyStateOption, where the other
    ''' option pairs carry one. The setter takes them in the same order.
    ''' </summary>
    <DispId(23)> _
    Function GetOptionSteadyState( _
        ByRef Value As Integer, _
        ByRef SteadyStateOption As Integer _
    ) As Integer

    <DispId(24)> _
    Function GetSectionCutSelectedForOutput( _
        ByVal Name As String, _
        ByRef Selected As Boolean _
    ) As Integer

    <DispId(25)> _
    Function SelectAllSectionCutsForOutput( _
        ByVal Selected As Boolean _
    ) As Integer

    <DispId(26)> _
    Function SetOptionPSD( _
        ByVal Value As Integer _
    ) As Integer

    <DispId(27)> _
    Function SetOptionSteadyState( _
        ByVal Value As Integer, _
        ByVal SteadyStateOption As Integer _
    ) As Integer

    <DispId(28)> _
    Function SetSectionCutSelectedForOutput( _
        ByVal Name As String, _
        ByVal Selected As Boolean _
    ) As Integer
End Interface
