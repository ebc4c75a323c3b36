' Declares the COM-visible contract for this design code's settings. Preferences are read and set
' by Item number alone, while Overwrites also need an object Name.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

<Guid("82ead366-2878-431b-be59-afb15045836b")> _
Public Interface cDCdAISI_ASD96

	''' <summary>
	''' ProgDet comes back only from GetOverwrite, and SetOverwrite has no matching input.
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
