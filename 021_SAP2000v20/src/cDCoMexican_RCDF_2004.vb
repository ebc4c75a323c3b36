' Declares the COM-visible contract for this design code's numbered settings, kept either as
' global Preferences or as Overwrites on a named object.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

<Guid("c5f9dbed-a2e1-47d1-9f49-d09cf1542ffd")> _
Public Interface cDCoMexican_RCDF_2004

	<DispId(1)> _
	Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer

	<DispId(2)> _
	Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

	''' <summary>
	''' If ItemType is left out, eItemType.Objects is passed in its place.
	''' </summary>
	<DispId(3)> _
	Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

	<DispId(4)> _
	Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
