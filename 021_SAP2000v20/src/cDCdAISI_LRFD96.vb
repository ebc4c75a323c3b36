' Declares the COM-visible contract for this design code's settings, addressed by an Item number:
' globally through the Preference pair, or per named object through the Overwrite pair.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

<Guid("9090463e-65cf-4f7a-ba0c-5e473c73627c")> _
Public Interface cDCdAISI_LRFD96

	<DispId(1)> _
	Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer

	<DispId(2)> _
	Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

	''' <summary>
	''' When ItemType is omitted, the call behaves as if eItemType.Objects were passed.
	''' </summary>
	<DispId(3)> _
	Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

	<DispId(4)> _
	Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
