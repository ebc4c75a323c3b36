' Declares the COM-visible contract for this design code's settings. A Preference needs only its
' Item number, while an Overwrite also needs the object Name.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

<Guid("3f4ebfbf-b708-4d7f-a54f-976183fe46d9")> _
Public Interface cDStAISC360_05_IBC2006

	''' <summary>
	''' This getter also fills the ByRef ProgDet flag, which SetOverwrite has no way to set.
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
