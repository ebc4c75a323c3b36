' Declares the COM-visible contract for the settings of a named steady-state analysis case:
' damping, frequency sampling, the initial case and the applied loads. Each member takes the case
' Name first and returns an Integer, with Get and Set members mirroring one another's parameter
' lists.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

<Guid("8f3e1bbd-e273-4afc-bc3d-adc84da1a17f")> _
Public Interface cCaseSteadyState

 <DispId(1)> _
 Function GetDampConstant(ByVal Name As String, ByRef HysConMassCoeff As Double, ByRef HysConStiffCoeff As Double) As Integer

 ''' <summary>
 ''' HysIntNumFreqs and HysIntFreqUnits come back alongside three Double arrays, one for frequencies
 ''' and one each for the mass and stiffness coefficients.
 ''' </summary>
 <DispId(2)> _
 Function GetDampInterpolated(ByVal Name As String, ByRef HysIntFreqUnits As Integer, ByRef HysIntNumFreqs As Integer, ByRef HysIntFreq() As Double, ByRef HysIntMassCoeff() As Double, ByRef HysIntStiffCoeff() As Double) As Integer

 <DispId(3)> _
 Function GetDampType(ByVal Name As String, ByRef DampType As Integer) As Integer

 ''' <summary>
 ''' Returns two lists, each next to its own count: FreqNumModalDev with FreqModalDev, and
 ''' FreqNumSpecified with FreqSpecified. SetFreqData takes the counts by value and the arrays
 ''' ByRef.
 ''' </summary>
 <DispId(4)> _
 Function GetFreqData(ByVal Name As String, ByRef FreqFirst As Double, ByRef FreqLast As Double, ByRef FreqNumIncs As Integer, ByRef FreqAddModal As Boolean, ByRef FreqAddModalDev As Boolean, ByRef FreqAddSpecified As Boolean, ByRef ModalCase As String, ByRef FreqNumModalDev As Integer, ByRef FreqModalDev() As Double, ByRef FreqNumSpecified As Integer, ByRef FreqSpecified() As Double) As Integer

 <DispId(5)> _
 Function GetInitialCase(ByVal Name As String, ByRef InitialCase As String) As Integer

 ''' <summary>
 ''' NumberLoads comes back with seven arrays. PhaseAngle and Ang are Double arrays that sit next to
 ''' SF, Func and CSys.
 ''' </summary>
 <DispId(6)> _
 Function GetLoads(ByVal Name As String, ByRef NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef Func() As String, ByRef SF() As Double, ByRef PhaseAngle() As Double, ByRef CSys() As String, ByRef Ang() As Double) As Integer

 <DispId(7)> _
 Function SetCase(ByVal Name As String) As Integer

 <DispId(8)> _
 Function SetDampConstant(ByVal Name As String, ByVal HysConMassCoeff As Double, ByVal HysConStiffCoeff As Double) As Integer

 <DispId(9)> _
 Function SetDampInterpolated(ByVal Name As String, ByVal HysIntFreqUnits As Integer, ByVal HysIntNumFreqs As Integer, ByRef HysIntFreq() As Double, ByRef HysIntMassCoeff() As Double, ByRef HysIntStiffCoeff() As Double) As Integer

 <DispId(10)> _
 Function SetFreqData(ByVal Name As String, ByVal FreqFirst As Double, ByVal FreqLast As Double, ByVal FreqNumIncs As Integer, ByVal FreqAddModal As Boolean, ByVal FreqAddModalDev As Boolean, ByVal FreqAddSpecified As Boolean, ByVal ModalCase As String, ByVal FreqNumModalDev As Integer, ByRef FreqModalDev() As Double, ByVal FreqNumSpecified As Integer, ByRef FreqSpecified() As Double) As Integer

 <DispId(11)> _
 Function SetInitialCase(ByVal Name As String, ByVal InitialCase As String) As Integer

 <DispId(12)> _
 Function SetLoads(ByVal Name As String, ByVal NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef Func() As String, ByRef SF() As Double, ByRef PhaseAngle() As Double, ByRef CSys() As String, ByRef Ang() As Double) As Integer
End Interface
