' Declares the COM-visible contract for this design code's Double-valued settings, addressed by
' Item globally or by Name and Item for one object.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

<Guid("6d906ac5-e2b5-4342-8a1c-23c858767320")> _
Public Interface cDStAISC360_10

	<DispId(1)> _
	Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer

	<DispId(2)> _
	Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

	''' <summary>
	''' A missing ItemType argument stands for eItemType.Objects, so SetOverwrite(Name, Item, Value)
	''' relies on that default.
	''' </summary>
	<DispId(3)> _
	Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

	<DispId(4)> _
	Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
