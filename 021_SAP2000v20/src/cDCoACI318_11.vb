' Declares the COM-visible contract for this design code's Double-valued settings. The Preference
' pair takes only an Item number, while the Overwrite pair adds an object Name.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

<Guid("831be583-437e-4b46-82a0-e343b99423ba")> _
Public Interface cDCoACI318_11

	<DispId(1)> _
	Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer

	<DispId(2)> _
	Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

	''' <summary>
	''' ItemType is optional and falls back to eItemType.Objects when the caller leaves it out.
	''' </summary>
	<DispId(3)> _
	Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

	<DispId(4)> _
	Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
