' Declares the COM-visible contract for this design code's settings, each addressed by an Item
' number either for the model as a whole or for one named object.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

<Guid("52280f12-5c7d-4321-9b5f-5a95769aad5f")> _
Public Interface cDCoEurocode_2_2004

	<DispId(1)> _
	Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer

	<DispId(2)> _
	Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

	''' <summary>
	''' Calling without ItemType is equivalent to passing eItemType.Objects.
	''' </summary>
	<DispId(3)> _
	Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

	<DispId(4)> _
	Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
