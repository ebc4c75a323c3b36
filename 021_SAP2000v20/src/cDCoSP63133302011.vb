' Declares the COM-visible contract for this design code's settings, read and set by Item number,
' either globally or for one named object.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

<Guid("68a00c62-0191-47ef-a465-7a0aadf2b01c")> _
Public Interface cDCoSP63133302011

	<DispId(1)> _
	Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer

	<DispId(2)> _
	Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

	''' <summary>
	''' Omitting ItemType gives eItemType.Objects, the same as passing it explicitly.
	''' </summary>
	<DispId(3)> _
	Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

	<DispId(4)> _
	Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
