' Declares the COM-visible contract for this design code's settings. Each Double value is picked
' by an Item number, with an object Name added for Overwrites.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

<Guid("5b8e6526-37f5-4a09-96bb-766760c3317b")> _
Public Interface cDCoNZS_3101_2006

	''' <summary>
	''' Only this getter reports ProgDet, and the matching setter takes Value alone.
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
