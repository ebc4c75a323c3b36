' Declares the COM-visible contract for this design code's numbered settings, reachable for the
' whole model through Preference or per named object through Overwrite.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

<Guid("b740b5b3-c801-48ac-975b-0858ffa9f032")> _
Public Interface cDCoTS_500_2000

	<DispId(1)> _
	Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer

	<DispId(2)> _
	Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

	''' <summary>
	''' When the caller omits ItemType, the value eItemType.Objects is used.
	''' </summary>
	<DispId(3)> _
	Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

	<DispId(4)> _
	Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
