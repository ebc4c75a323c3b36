' Declares the COM-visible contract for this design code's settings, each a Double picked by Item:
' globally through Preference, per named object through Overwrite.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

<Guid("94d849d9-aec6-48d6-8445-6ac5dd6bcaa9")> _
Public Interface cDCoCSA_A23_3_04

	''' <summary>
	''' ProgDet is an extra ByRef output here that SetOverwrite does not accept back.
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
