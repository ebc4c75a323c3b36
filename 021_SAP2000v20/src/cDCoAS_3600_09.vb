' Declares the COM-visible contract for this design code's numbered settings, read and written
' either for the whole model or for one named object.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

<Guid("55616421-966c-43ac-bea4-f5d546aed682")> _
Public Interface cDCoAS_3600_09

	''' <summary>
	''' Only the getter returns ProgDet next to Value, and the setter has no ProgDet parameter.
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
