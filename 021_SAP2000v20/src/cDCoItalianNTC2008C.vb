' Declares the COM-visible contract for this design code's settings. Preference items need no
' object Name, whereas Overwrite items are read and written for a named object.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

<Guid("db590996-a74a-42b2-8c93-c1af81c91333")> _
Public Interface cDCoItalianNTC2008C

	''' <summary>
	''' Besides Value, the ByRef ProgDet output is filled here, and it has no input counterpart in
	''' SetOverwrite.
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
