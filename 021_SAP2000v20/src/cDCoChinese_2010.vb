' Declares the COM-visible contract for this design code's settings. The Preference pair needs
' just an Item number, while the Overwrite pair also needs an object Name.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

<Guid("08800588-fe02-4d51-92e9-27d8871d33de")> _
Public Interface cDCoChinese_2010

	''' <summary>
	''' Value and the ProgDet flag both come back ByRef, and only this getter exposes ProgDet.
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
