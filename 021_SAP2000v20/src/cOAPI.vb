' Declares the top-level COM contract. It starts and exits the application, exposes the model
' through SapModel, and returns the API version number as a Double. It can also hide, unhide or
' query the window's visibility, and set or unset this instance as the active object.
Option Strict Off
Option Explicit On

<System.Runtime.InteropServices.Guid("29ecfe83-76e6-4d03-af5c-8dec2eaff1df")> _
Public Interface cOAPI

	<System.Runtime.InteropServices.DispId(1)> Function ApplicationExit(ByVal FileSave As Boolean) As Integer

	<System.Runtime.InteropServices.DispId(3)> ReadOnly Property SapModel() As cSapModel

	<System.Runtime.InteropServices.DispId(4)> Function GetOAPIVersionNumber() As Double

	<System.Runtime.InteropServices.DispId(5)> Function Hide() As Integer

	<System.Runtime.InteropServices.DispId(6)> Function Unhide() As Integer

	<System.Runtime.InteropServices.DispId(7)> Function Visible() As Boolean

	<System.Runtime.InteropServices.DispId(8)> Function SetAsActiveObject() As Integer

	<System.Runtime.InteropServices.DispId(9)> Function UnsetAsActiveObject() As Integer

	''' <summary>
	''' ApplicationStart uses DispId 2 although it is declared last. Dispatch goes by the number, so
	''' moving the line changes nothing for late-bound callers.
	''' </summary>
	<System.Runtime.InteropServices.DispId(2)> Function ApplicationStart(Optional ByVal Units As eUnits = eUnits.kip_in_F, Optional ByVal visible As Boolean = True, Optional ByVal FileName As String = "") As Integer

End Interface
