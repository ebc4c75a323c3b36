' Declares the COM-visible contract for this design code's numbered Double settings, held globally
' as Preferences or per named object as Overwrites.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

<Guid("7b97aa44-4774-422e-a18d-ba9d7bb66b19")> _
Public Interface cDCoChinese_2002

	<DispId(1)> _
	Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer

	<DispId(2)> _
	Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

	''' <summary>
	''' Omitting the last argument passes eItemType.Objects as the ItemType.
	''' </summary>
	<DispId(3)> _
	Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

	<DispId(4)> _
	Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
