' Declares the COM-visible contract for this design code's settings. Each value is a Double picked
' by an Item number, either globally or for one named object.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

<Guid("c3125709-4cc3-4a5e-9356-fcee18e66fde")> _
Public Interface cDCoACI318_08_IBC2009

	''' <summary>
	''' Alongside Value, the ByRef ProgDet flag is returned here, and SetOverwrite takes no
	''' counterpart to it.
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
