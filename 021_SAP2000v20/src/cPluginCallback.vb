' Declares a COM callback contract. Finish is the only member that takes a value, while ErrorFlag
' and Finished are read-only properties.
Option Strict Off
Option Explicit On

<System.Runtime.InteropServices.Guid("4938998d-9c94-4fce-bebe-cd943d911128")> _
Public Interface cPluginCallback

	<System.Runtime.InteropServices.DispId(1)> ReadOnly Property ErrorFlag() As Integer

	<System.Runtime.InteropServices.DispId(2)> Sub Finish(ByVal iVal As Integer)

	<System.Runtime.InteropServices.DispId(3)> ReadOnly Property Finished() As Boolean

End Interface
