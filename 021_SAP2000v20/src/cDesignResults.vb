' Declares a COM interface whose only member, DispId 1, hands out the cDesignForces interface.
Imports System.Runtime.InteropServices

<System.Runtime.InteropServices.GuidAttribute("d1214422-2d80-439d-adee-9d8a887cf6f8")>  _
Public Interface cDesignResults
	
	<System.Runtime.InteropServices.DispIdAttribute(1)>  _
	ReadOnly Property DesignForces() As cDesignForces
	
End Interface
