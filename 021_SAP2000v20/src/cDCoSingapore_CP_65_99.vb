' Declares the COM-visible contract for this design code's Double settings. Preferences are keyed
' by Item only, and Overwrites by object Name and Item.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

<Guid("2586d866-b7cf-4807-b8bb-44b66178cb19")> _
Public Interface cDCoSingapore_CP_65_99

	''' <summary>
	''' ProgDet is returned next to Value but cannot be passed back through SetOverwrite.
	''' </summary>
	<DispId(1)> _
	Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer

	<DispId(2)> _
	Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

	<DispId(3)> _
	Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

	<DispId(4)> _
	Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
