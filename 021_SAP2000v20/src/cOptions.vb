Option Strict Off
Option Explicit On

''' <summary>
''' The Guid gives this interface a fixed COM identity, so COM clients bound to it depend on the
''' value staying the same; changing it would stop those clients from finding the interface.
''' </summary>
<System.Runtime.InteropServices.Guid("5a41a650-ca5d-410e-8ad6-1b3585358a7e")> _
Public Interface cOptions

	''' <summary>
	''' Each of the twelve settings comes back through a ByRef parameter, in the same order and
	''' types that SetDimensions takes, so values read here can be passed straight back; late-bound
	''' callers find this member by dispatch id 1.
	''' </summary>
	<System.Runtime.InteropServices.DispId(1)> Function GetDimensions(ByRef CuttingPlaneTol As Double, ByRef WorldSpacing As Double, ByRef NudgeValue As Double, ByRef PixelClickSize As Integer, ByRef PixelSnapSize As Integer, ByRef ScrLinThk As Integer, ByRef PrtLinThk As Integer, ByRef MaxFont As Integer, ByRef MinFont As Integer, ByRef ZoomStep As Integer, ByRef ShrinkFact As Integer, ByRef TextFileMaxChar As Integer) As Integer

	''' <summary>
	''' Every argument is optional and defaults to 0 or 0.0. The callee cannot tell an omitted
	''' argument from an explicit zero.
	''' </summary>
	<System.Runtime.InteropServices.DispId(2)> Function SetDimensions(Optional ByVal CuttingPlaneTol As Double = 0.0, Optional ByVal WorldSpacing As Double = 0.0, Optional ByVal NudgeValue As Double = 0.0, Optional ByVal PixelClickSize As Integer = 0, Optional ByVal PixelSnapSize As Integer = 0, Optional ByVal ScrLinThk As Integer = 0, Optional ByVal PrtLinThk As Integer = 0, Optional ByVal MaxFont As Integer = 0, Optional ByVal MinFont As Integer = 0, Optional ByVal ZoomStep As Integer = 0, Optional ByVal ShrinkFact As Integer = 0, Optional ByVal TextFileMaxChar As Integer = 0) As Integer

End Interface
