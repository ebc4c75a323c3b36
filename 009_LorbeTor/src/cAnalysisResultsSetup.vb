' Declares the COM interface that sets and reads which load cases, combinations and section cuts
' are selected for output, and the options for reporting several result kinds. Most members come
' in Get/Set pairs over the same values. A Get returns them through ByRef parameters, and its Set
' takes the same values ByVal in the same order, so code that reads an option can write it back by
' passing the same variables. Every member returns an Integer.
Imports System.Runtime.InteropServices

<Guid("764d7db7-43d0-4d92-9c92-08c6363fe963")> _
Public Interface cAnalysisResultsSetup
    ''' <summary>
    ''' This method takes no arguments. There is no matching select-all method for cases and combos,
    ''' while section cuts have SelectAllSectionCutsForOutput, which takes a Boolean.
    ''' </summary>
    <DispId(1)> _
    Function DeselectAllCasesAndCombosForOutput() As Integer
    <DispId(2)> _
    Function GetCaseSelectedForOutput(ByVal Name As String, ByRef Selected As Boolean) As Integer
    <DispId(3)> _
    Function GetComboSelectedForOutput(ByVal Name As String, ByRef Selected As Boolean) As Integer
    ''' <summary>
    ''' GX, GY and GZ are single Doubles, one set per call.
    ''' </summary>
    <DispId(4)> _
    Function GetOptionBaseReactLoc(ByRef GX As Double, ByRef GY As Double, ByRef GZ As Double) As Integer
    <DispId(5)> _
    Function GetOptionBucklingMode(ByRef BuckModeStart As Integer, ByRef BuckModeEnd As Integer, ByRef BuckModeAll As Boolean) As Integer
    <DispId(6)> _
    Function GetOptionDirectHist(ByRef Value As Integer) As Integer
    <DispId(7)> _
    Function GetOptionModalHist(ByRef Value As Integer) As Integer
    <DispId(8)> _
    Function GetOptionModeShape(ByRef ModeShapeStart As Integer, ByRef ModeShapeEnd As Integer, ByRef ModeShapesAll As Boolean) As Integer
    <DispId(9)> _
    Function GetOptionMultiStepStatic(ByRef Value As Integer) As Integer
    <DispId(10)> _
    Function GetOptionMultiValuedCombo(ByRef Value As Integer) As Integer
    <DispId(11)> _
    Function GetOptionNLStatic(ByRef Value As Integer) As Integer
    ''' <summary>
    ''' Selected is Optional with a default of True, so calling with only Name passes True.
    ''' SetComboSelectedForOutput behaves the same way.
    ''' </summary>
    <DispId(12)> _
    Function SetCaseSelectedForOutput(ByVal Name As String, Optional ByVal Selected As Boolean = True) As Integer
    <DispId(13)> _
    Function SetComboSelectedForOutput(ByVal Name As String, Optional ByVal Selected As Boolean = True) As Integer
    <DispId(14)> _
    Function SetOptionBaseReactLoc(ByVal GX As Double, ByVal GY As Double, ByVal GZ As Double) As Integer
    ''' <summary>
    ''' BuckModeAll defaults to False, so a two-argument call passes only the start and end values.
    ''' SetOptionModeShape follows the same pattern.
    ''' </summary>
    <DispId(15)> _
    Function SetOptionBucklingMode(ByVal BuckModeStart As Integer, ByVal BuckModeEnd As Integer, Optional ByVal BuckModeAll As Boolean = False) As Integer
    <DispId(16)> _
    Function SetOptionDirectHist(ByVal Value As Integer) As Integer
    <DispId(17)> _
    Function SetOptionModalHist(ByVal Value As Integer) As Integer
    <DispId(18)> _
    Function SetOptionModeShape(ByVal ModeShapeStart As Integer, ByVal ModeShapeEnd As Integer, Optional ByVal ModeShapesAll As Boolean = False) As Integer
    <DispId(19)> _
    Function SetOptionMultiStepStatic(ByVal Value As Integer) As Integer
    <DispId(20)> _
    Function SetOptionMultiValuedCombo(ByVal Value As Integer) As Integer
    <DispId(21)> _
    Function SetOptionNLStatic(ByVal Value As Integer) As Integer
    <DispId(22)> _
    Function GetOptionPSD(ByRef Value As Integer) As Integer
    ''' <summary>
    ''' Unlike the other Integer options, this pair carries two Integers, Value and
    ''' SteadyStateOption, in the same order in Get and Set.
    ''' </summary>
    <DispId(23)> _
    Function GetOptionSteadyState(ByRef Value As Integer, ByRef SteadyStateOption As Integer) As Integer
    <DispId(24)> _
    Function GetSectionCutSelectedForOutput(ByVal Name As String, ByRef Selected As Boolean) As Integer
    <DispId(25)> _
    Function SelectAllSectionCutsForOutput(ByVal Selected As Boolean) As Integer
    <DispId(26)> _
    Function SetOptionPSD(ByVal Value As Integer) As Integer
    <DispId(27)> _
    Function SetOptionSteadyState(ByVal Value As Integer, ByVal SteadyStateOption As Integer) As Integer
    ''' <summary>
    ''' Selected is required here, unlike the case and combo setters, so every call must pass it.
    ''' </summary>
    <DispId(28)> _
    Function SetSectionCutSelectedForOutput(ByVal Name As String, ByVal Selected As Boolean) As Integer
End Interface
