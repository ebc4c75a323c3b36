' Declares the top-level COM interface. It starts and exits the application, shows or hides its
' window, registers or unregisters itself as the active object, reports a version number as a
' Double, and exposes the model through SapModel.
Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices
<Guid("494A22DB-F2A7-4E43-9EC6-5EF27C8ABA15")> _
Public Interface cOAPI
	
	<DispId(1)> Function ApplicationExit(FileSave As Boolean) As Integer
	<DispId(3)> ReadOnly Property SapModel() As cSapModel
	<DispId(4)> Function GetOAPIVersionNumber() As Double
	<DispId(5)> Function Hide() As Integer
	<DispId(6)> Function Unhide() As Integer
	<DispId(7)> Function Visible() As Boolean
	<DispId(8)> Function SetAsActiveObject() As Integer
	<DispId(9)> Function UnsetAsActiveObject() As Integer
	<DispId(11)> Function InternalExec(operation As Integer) As Integer
	''' <summary>
	''' Units defaults to kip_in_F and visible to True. DispId 10 is declared after 11 without
	''' affecting dispatch.
	''' </summary>
	<DispId(10)> Function ApplicationStart(Optional Units As eUnits = eUnits.kip_in_F, Optional visible As Boolean = True, Optional FileName As String = "") As Integer
	
End Interface
