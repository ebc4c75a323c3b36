' Declares the COM-visible contract for this design code's numbered settings. Preferences take no
' Name, while Overwrites are stored against a named object.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

<Guid("f7579627-e5b1-4510-afbb-934898aaec6f")> _
Public Interface cDCoHong_Kong_CP_2013

	''' <summary>
	''' GetOverwrite returns ProgDet as well as Value, and SetOverwrite has no parameter for
	''' ProgDet.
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
