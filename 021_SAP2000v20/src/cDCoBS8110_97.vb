' Declares the COM-visible contract for this design code's settings. Preferences apply without a
' Name, and Overwrites target a named object by Item number.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

<Guid("359fc49b-3942-4dae-8104-29ae5f6a8cb4")> _
Public Interface cDCoBS8110_97

	<DispId(1)> _
	Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer

	<DispId(2)> _
	Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

	''' <summary>
	''' An omitted ItemType means eItemType.Objects, so SetOverwrite(Name, Item, Value) uses that
	''' default.
	''' </summary>
	<DispId(3)> _
	Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

	<DispId(4)> _
	Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
