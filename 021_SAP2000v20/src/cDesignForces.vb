' Declares the COM interface that returns design forces for beam, brace and column frames. The
' three methods share one signature: a Name input and an optional ItemType defaulting to
' eItemType.Objects. The ByRef outputs are the result count, frame and combination names, Station,
' and six force-component arrays.
Imports System.Runtime.InteropServices

''' <summary>
''' DispIds 1 through 3 follow declaration order here, and the GUID keeps this interface distinct
''' from cDesignResults, which exposes it.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("aef1142b-03f9-4e90-9612-76672f3143fc")>  _
Public Interface cDesignForces
	
	<System.Runtime.InteropServices.DispIdAttribute(1)>  _
	Function BeamDesignForces(ByVal Name As String, ByRef NumberResults As Integer, ByRef FrameName() As String, ByRef ComboName() As String, ByRef Station() As Double, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(2)>  _
	Function BraceDesignForces(ByVal Name As String, ByRef NumberResults As Integer, ByRef FrameName() As String, ByRef ComboName() As String, ByRef Station() As Double, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(3)>  _
	Function ColumnDesignForces(ByVal Name As String, ByRef NumberResults As Integer, ByRef FrameName() As String, ByRef ComboName() As String, ByRef Station() As Double, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
	
End Interface
