' Declares the COM-visible contract for this design code's Double-valued settings, reachable
' globally by Item or per named object by Name and Item.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

<Guid("aea86377-9db0-42d7-9f28-74a1ced9b8c2")> _
Public Interface cDCoIndian_IS_456_2000

	<DispId(1)> _
	Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer

	<DispId(2)> _
	Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

	''' <summary>
	''' ItemType defaults to eItemType.Objects, so three-argument calls use that item type.
	''' </summary>
	<DispId(3)> _
	Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

	<DispId(4)> _
	Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
