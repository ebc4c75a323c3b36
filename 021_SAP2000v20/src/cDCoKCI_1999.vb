Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

''' <summary>
''' GetOverwrite reports ProgDet beside Value. SetOverwrite has no ProgDet argument to pass.
''' </summary>
<Guid("b366dbee-027d-42a6-b0de-5f5cada877be")> _
Public Interface cDCoKCI_1999

	''' <summary>
	''' Value and ProgDet are ByRef, so results return through them; DispId fixes the COM dispatch
	''' number late-bound callers use.
	''' </summary>
	<DispId(1)> _
	Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer

	''' <summary>
	''' Takes no Name, unlike the overwrite calls; Value is ByRef output.
	''' </summary>
	<DispId(2)> _
	Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

	''' <summary>
	''' Omitting ItemType passes eItemType.Objects.
	''' </summary>
	<DispId(3)> _
	Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

	''' <summary>
	''' Mirrors GetPreference, with Value passed ByVal.
	''' </summary>
	<DispId(4)> _
	Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
